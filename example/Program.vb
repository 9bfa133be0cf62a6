''' <summary>
''' A caller of the dialog, as another back-office program: it shows the dialog, which opens its own
''' connection from INI\初期設定.xml, and prints what the dialog gives back.
''' </summary>
Module Program
    <STAThread>
    Sub Main()
        Using frm As New Frm商品緊急登録.Frm商品緊急登録
            frm.gintJan_Head = 20                      'インストア JAN
            Dim dlgRtn As System.Windows.Forms.DialogResult = frm.ShowDialog()
            Console.WriteLine("DialogResult: " & dlgRtn.ToString)
            Console.WriteLine("SyohnCd: " & frm.SyohnCd)
        End Using
    End Sub
End Module
