Imports System.Data.SqlClient
Imports System.Web.UI
Imports Telerik.Web.UI

Partial Class passwords_handshake_default
    Inherits Page

End Class
