Imports AxMSChart20Lib
Partial Public Class echo_form


End Class
