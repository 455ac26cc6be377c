"AliceBlue","SlateGray","MidnightBlue","SteelBlue","LightSteelBlue","RoyalBlue"
