"Black","LightSteelBlue","White","SteelBlue","SlateGray","RoyalBlue"
