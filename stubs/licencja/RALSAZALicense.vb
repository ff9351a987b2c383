' Stand-in for the maker's licence library (namespace RALSAZALicenseOffline). It never finds a
' licence: WersjaDemo is always True and reading a licence from the database always fails, so the
' program runs as DEMO. Nothing here can switch the licence on.
Namespace RALSAZALicenseOffline
    Public Class RALSAZALicense
        Public ReadOnly Property WersjaDemo As Boolean
            Get
                Return True
            End Get
        End Property

        Public Function WybierzWczytajLicenseDB(ByVal conn As System.Data.SqlClient.SqlConnection) As Boolean
            Return False
        End Function
    End Class
End Namespace
