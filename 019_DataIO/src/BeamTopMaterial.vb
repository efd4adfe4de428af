''' <summary>
''' The two members are numbered 0 and 1, and an unassigned variable holds the first.
''' </summary>
Public Enum BeamTopMaterial
    沥青铺装层
    混凝土铺装层
    预应力砼

End Enum
