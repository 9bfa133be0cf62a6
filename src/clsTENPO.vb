Namespace Global.clsTENPO

    ''' <summary>
    ''' The store master; this program only hands it the connection.
    ''' </summary>
    Public Class mclsTENPO
        Public mcnnMate As Oracle.DataAccess.Client.OracleConnection
        Public mobjcommDB As clsCommDB.mclsCommDB
    End Class

End Namespace
