Partial Class MainForm
    Inherits System.Windows.Forms.Form

    Friend WithEvents UnitConverter0 As UnitConversion.UnitConvert
    Friend WithEvents UnitConverter1 As UnitConversion.UnitConvert
    Friend WithEvents UnitConverter22 As UnitConversion.UnitConvert
    Friend WithEvents UnitConverter21 As UnitConversion.UnitConvert
    Friend WithEvents UnitConverter20 As UnitConversion.UnitConvert
    Friend WithEvents UnitConvert19 As UnitConversion.UnitConvert
    Friend WithEvents UnitConvert18 As UnitConversion.UnitConvert
    Friend WithEvents UnitConvert17 As UnitConversion.UnitConvert
    Friend WithEvents UnitConvert16 As UnitConversion.UnitConvert
    Friend WithEvents UnitConvert15 As UnitConversion.UnitConvert
    Friend WithEvents UnitConvert14 As UnitConversion.UnitConvert
    Friend WithEvents UnitConvert13 As UnitConversion.UnitConvert
    Friend WithEvents UnitConvert12 As UnitConversion.UnitConvert
    Friend WithEvents UnitConvert11 As UnitConversion.UnitConvert
    Friend WithEvents UnitConvert10 As UnitConversion.UnitConvert
    Friend WithEvents UnitConverter9 As UnitConversion.UnitConvert
    Friend WithEvents UnitConvert8 As UnitConversion.UnitConvert
    Friend WithEvents UnitConverter7 As UnitConversion.UnitConvert
    Friend WithEvents UnitConverter6 As UnitConversion.UnitConvert
    Friend WithEvents UnitConverter5 As UnitConversion.UnitConvert
    Friend WithEvents UnitConverter4 As UnitConversion.UnitConvert
    Friend WithEvents UnitConverter3 As UnitConversion.UnitConvert
End Class
