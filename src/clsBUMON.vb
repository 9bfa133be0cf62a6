Namespace Global.clsBUMON

    ''' <summary>
    ''' The department master BUMON.
    ''' </summary>
    Public Class mclsBUMON
        ''' <summary>
        ''' KAISYA and CD are the lookup key that the caller fills, and TAXNO is what fnc部門_get
        ''' writes back.
        ''' </summary>
        Public Structure udtBUMON
            Dim mintKAISYA As Integer
            Dim mintCD As Integer
            Dim mintTAXNO As Integer                    '税率NO
        End Structure
        ''' <summary>
        ''' Only element 0 is used, and the caller must size the array and fill that element before
        ''' the call.
        ''' </summary>
        Public mudtBUMON() As udtBUMON

        Public mcnnMate As Oracle.DataAccess.Client.OracleConnection
        Public mobjcommDB As clsCommDB.mclsCommDB

        ''' <summary>
        ''' Reads the tax rate number of the department that element 0 names; False when there is none.
        ''' </summary>
        Public Function fnc部門_get() As Boolean
            Dim cmd As Oracle.DataAccess.Client.OracleCommand = clsCommDB.mclsCommDB.fncCommand(mcnnMate,
                "SELECT TAXNO FROM BUMON WHERE KAISYA=:kaisya AND CD=:cd",
                "kaisya", mudtBUMON(0).mintKAISYA, "cd", mudtBUMON(0).mintCD)
            Try
                Dim objTAXNO As Object = cmd.ExecuteScalar()
                ' ExecuteScalar gives Nothing when no row matches, so this returns False, just as
                ' a logged database error does.
                If objTAXNO Is Nothing Then Return False
                mudtBUMON(0).mintTAXNO = CInt(objTAXNO)
                Return True
            Catch ex As Oracle.DataAccess.Client.OracleException
                mobjcommDB.psbログ出力ERR(mobjcommDB.mstrPGMID, cmd.CommandText, ex)
                Return False
            End Try
        End Function
    End Class

End Namespace
