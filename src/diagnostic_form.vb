Imports SymbolFactoryDotNet.Symbol_Library.ESRI.Geodatabase.ESRI_Symbology
''' <summary>
''' Controls come from the designer part; ER0 and ER1 start hidden.
''' </summary>
Public Class diagnostic_form

End Class
