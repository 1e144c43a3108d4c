Partial Class MainForm
    Inherits System.Windows.Forms.Form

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
    Friend WithEvents UnitConvert8 As UnitConversion.UnitConvert
End Class
