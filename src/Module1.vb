' Public module-level fields holding the program's shared state, readable and writable from any
' form without qualification. The Yes/No/Cancel form, for example, reads ScapeCH and ScapeCN for
' its hover colours and writes its answer into MsgAns.
Imports VB = Microsoft.VisualBasic
Imports System.Drawing.Color
Imports System.Data.OleDb

Module Module1
    Public Merlin As AgentObjects.IAgentCtlCharacterEx
    Public Dir_LD As String
    Public DreamScape As String
    Public LDreamer As String
    Public Lang As String
    ''' <summary>
    ''' In VB.NET one As clause types every name in its list, so both of these are Boolean, as are
    ''' the names in the other comma lists below.
    ''' </summary>
    Public Initialization, Loading As Boolean
    Public CheckTick As Integer
    Public LDate As Date
    Public CurrDate, CurrDream As String
    Public Foc As Boolean
    Public MS As String
    Public CurrCharacter, CurrAnchor, CurrTheme, CurrLocation, CurrObject, LGraphType As String
    Public LastDream, PrevDream, SelDir As String
    Public Ldata, Ldata2, Ldata3 As String
    Public ScapeCBG, ScapeCH, ScapeCN, ScapeCL, ScapeCL1, ScapeCL2 As Color
    Public Telepathy As Boolean
    Public CurrMonthCycle As String
    Public ChangingCycle As Boolean
    Public MerlinTick As Integer
    Public MerlinPaused, Speaking, Exists As Boolean
    Public I, J, RSize1, RSize2 As Integer
    Public MeLeft As Integer = 0
    Public MeTop As Integer = 0
    Public MeWidth As Integer = 800
    Public MeHeight As Integer = 600
    Public MnuDreams As MainMenu
    Public MnuItmDelete, MnuItmRename As MenuItem
    ''' <summary>
    ''' Set to "Yes", "No" or "Cancel" by formSave just before it closes, so the caller can read the
    ''' choice afterwards.
    ''' </summary>
    Public MsgAns As String
    Public Opa As Double
    ''' <summary>
    ''' formSave's key handler passes this as the event argument, and the click handlers it reaches
    ''' never read it.
    ''' </summary>
    Public Ee As EventArgs
    Public Renaming As Boolean
    Public lDay, lSleep, lREM, lWake, lEF, lEsF, lDF, lDsF, lDream, lLesson As String
    Public TWord As String
    Public Chkr, ComparePos As Integer
    Public Checks(200) As String
    Public CResults As Integer
    Public TResults As Integer
    Public CPercent As Integer
    Public CDreams() As String
    ''' <summary>
    ''' Array bounds are upper indexes, so this has 11 by 13 elements and SearchResults below has
    ''' 1001 by 2.
    ''' </summary>
    Public Years(10, 12) As String
    Public SearchResults(1000, 1) As String
    ' This Boolean will ensure that the days are only added ONCE. 
    ' Otherwise they will keep getting added even though they are
    ' already in the list (which will skew the data and actually
    ' make duplicate data entries)
    Public CyclesDataAdded As Boolean = False
    Public LoadedTimes As Integer = 0
    Public CurrDayCycle As Integer = 69
    Public DreamS(1000) As String
    Public MerlinLang As Integer
End Module
