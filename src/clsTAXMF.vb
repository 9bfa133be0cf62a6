Namespace Global.clsTAXMF

    ''' <summary>
    ''' The tax rate master TAXMF: RITU1 applies before ZDATE and RITU2 from it.
    ''' </summary>
    Public Class mclsTAXMF
        Public Structure udtTAXMF
            Dim mintKAISYA As Integer
            Dim mintCD As Integer
        End Structure
        Public mudtTAXMF() As udtTAXMF

        Public mcnnMate As Oracle.DataAccess.Client.OracleConnection
        Public mobjcommDB As clsCommDB.mclsCommDB

        Public mintKAISYA As Integer
        Public mintCD As Integer                        '税率NO
        Public mdecRITU1 As Decimal                     '税率（％）
        Public mdecRITU2 As Decimal                     '切替後の税率（％）
        Public mintZDATE As Integer                     '切替日 yyyymmdd

        ''' <summary>
        ''' Reads the rate row of mintKAISYA and mintCD; False when there is none.
        ''' </summary>
        Public Function fncTAXMF_Check() As Boolean
            Dim cmd As Oracle.DataAccess.Client.OracleCommand = clsCommDB.mclsCommDB.fncCommand(mcnnMate,
                "SELECT RITU1, RITU2, ZDATE FROM TAXMF WHERE KAISYA=:kaisya AND CD=:cd",
                "kaisya", mintKAISYA, "cd", mintCD)
            Dim objDR As Oracle.DataAccess.Client.OracleDataReader = Nothing
            Try
                objDR = cmd.ExecuteReader()
                If Not objDR.Read() Then Return False
                mdecRITU1 = CDec(objDR.Item("RITU1"))
                mdecRITU2 = CDec(objDR.Item("RITU2"))
                mintZDATE = CInt(objDR.Item("ZDATE"))
                Return True
            Catch ex As Oracle.DataAccess.Client.OracleException
                mobjcommDB.psbログ出力ERR(mobjcommDB.mstrPGMID, cmd.CommandText, ex)
                Return False
            Finally
                If objDR IsNot Nothing Then
                    objDR.Close()
                End If
            End Try
        End Function
    End Class

End Namespace
