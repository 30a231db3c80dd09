''' <summary>
''' Names the application an integration is bound to, with values numbered from zero in declared
''' order.
''' </summary>
Public Enum SoftName
    solidworks
    solidedge
    IDEAS
    proengineer
    UNIGRAPHICS
    caxa
    INVENTOR
    autocad
    MDS
    MSWORD
    MSEXCEL
    mechanical
    PROENGINEERDRW
    OTHER
    protel
    CATIA
End Enum
