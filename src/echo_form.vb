Imports AxMSChart20Lib
Imports SymbolFactoryDotNet.Symbol_Library.ESRI.Geodatabase.ESRI_Symbology
Partial Public Class echo_form


End Class
