Partial Class MainForm
    Inherits System.Windows.Forms.Form

    Friend WithEvents UnitConverter0 As UnitConversion.UnitConvert
    Friend WithEvents UnitConverter1 As UnitConversion.UnitConvert
    Friend WithEvents UnitConverter22 As UnitConversion.UnitConvert
    Friend WithEvents UnitConverter21 As UnitConversion.UnitConvert
    Friend WithEvents UnitConverter20 As UnitConversion.UnitConvert
    Friend WithEvents UnitConverter19 As UnitConversion.UnitConvert
    Friend WithEvents UnitConverter18 As UnitConversion.UnitConvert
    Friend WithEvents UnitConverter17 As UnitConversion.UnitConvert
    Friend WithEvents UnitConverter16 As UnitConversion.UnitConvert
    Friend WithEvents UnitConverter15 As UnitConversion.UnitConvert
    Friend WithEvents UnitConverter14 As UnitConversion.UnitConvert
    Friend WithEvents UnitConverter13 As UnitConversion.UnitConvert
    Friend WithEvents UnitConverter12 As UnitConversion.UnitConvert
    Friend WithEvents UnitConverter11 As UnitConversion.UnitConvert
    Friend WithEvents UnitConverter10 As UnitConversion.UnitConvert
    Friend WithEvents UnitConverter9 As UnitConversion.UnitConvert
    Friend WithEvents UnitConverter8 As UnitConversion.UnitConvert
    Friend WithEvents UnitConverter7 As UnitConversion.UnitConvert
    Friend WithEvents UnitConverter6 As UnitConversion.UnitConvert
    Friend WithEvents UnitConverter5 As UnitConversion.UnitConvert
    Friend WithEvents UnitConverter4 As UnitConversion.UnitConvert
    Friend WithEvents UnitConverter3 As UnitConversion.UnitConvert
End Class
