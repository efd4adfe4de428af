''' <summary>
''' Members are numbered 0 to 3, rising with the number in each name.
''' </summary>
Public Enum LayerConcreteID
    C10素混凝土
    C15素混凝土
    C20素混凝土
    C25素混凝土
End Enum
