''' <summary>
''' Country and city locations passed to the payback calculations, valued from 0 for
''' United_Kingdom_London in declaration order.
''' </summary>
Public Enum Country
    United_Kingdom_London
    United_Kingdom_Aberdeen
    Germany_Frankfurt
    Kuwait_Kuwait_City
    UAE_Dubai
    Saudi_Arabia_Riyadh
    Saudi_Arabia_Jeddah
    Qatar_Doha
    Bahrain_Manama
    Oman_Muscat
    India_Mumbai
    India_Calcutta
    India_Chennai
    India_Delhi
    Hong_Kong_Hong_Kong
    Korea_Soeul
    Egypt_Cairo
    Egypt_Alexandria
End Enum
