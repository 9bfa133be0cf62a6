<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Drives the dialog as its callers and users do. The test hands in its own CommDB, with this folder
''' as system folder so that the form finds its screen XML here.
''' </summary>
Module Harness
    Public ReadOnly Dir As String = AppDomain.CurrentDomain.BaseDirectory.TrimEnd("/"c)
    ''' <summary>
    ''' The texts of the message boxes shown, each answered with Answer.
    ''' </summary>
    Public Messages As New List(Of String)
    Public Answer As DialogResult

    Function NewCommDB(Optional strSystemDir As String = Nothing) As clsCommDB.mclsCommDB
        Dim db As New clsCommDB.mclsCommDB With {.mstrPATH = Dir, .mstrPGMID = "Tests"}
        Assert.True(db.pfc共通開始(Nothing))
        Assert.True(db.pfcDBOpen())
        db.gintSYS_TYPE = 1
        db.mstrSYSTEM_DIR = If(strSystemDir, Dir)
        Return db
    End Function

    Function NewForm(Optional db As clsCommDB.mclsCommDB = Nothing) As Frm商品緊急登録.Frm商品緊急登録
        Messages.Clear()
        Answer = DialogResult.Yes
        Dim tmr As New Timer With {.Interval = 50}
        AddHandler tmr.Tick, Sub()
                                 For Each f As Form In Application.OpenForms.Cast(Of Form).ToList()
                                     If f.GetType().Name = "MessageBoxForm" Then
                                         Messages.Add(CStr(f.GetType().GetField("msgbox_text", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).GetValue(f)))
                                         f.DialogResult = Answer
                                     End If
                                 Next
                             End Sub
        tmr.Start()
        Dim frm As New Frm商品緊急登録.Frm商品緊急登録 With {.CommDB = If(db, NewCommDB())}
        AddHandler frm.FormClosed, Sub() tmr.Dispose()
        Return frm
    End Function

    Function Open(Optional db As clsCommDB.mclsCommDB = Nothing) As Frm商品緊急登録.Frm商品緊急登録
        Dim frm As Frm商品緊急登録.Frm商品緊急登録 = NewForm(db)
        frm.Show()
        Application.DoEvents()
        Return frm
    End Function

    ''' <summary>
    ''' Runs act once the modal loop that comes next is running.
    ''' </summary>
    Sub Later(act As Action)
        Dim tmr As New Timer With {.Interval = 100}
        AddHandler tmr.Tick, Sub()
                                 tmr.Stop()
                                 act()
                             End Sub
        tmr.Start()
    End Sub

    ''' <summary>
    ''' A key as the keyboard hands it on: to the form first (KeyPreview), then to the focused control.
    ''' </summary>
    Sub Press(frm As Form, key As Keys)
        Dim e As New KeyEventArgs(key)
        Raise(frm, "OnKeyDown", e)
        If Not e.Handled AndAlso frm.ActiveControl IsNot Nothing Then
            Raise(frm.ActiveControl, "OnKeyDown", e)
        End If
        Application.DoEvents()
    End Sub

    ''' <summary>
    ''' Calls a control's protected On... method, as Windows Forms does for the event.
    ''' </summary>
    Sub Raise(ctl As Control, strMethod As String, e As EventArgs)
        ctl.GetType().GetMethod(strMethod, Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(ctl, {e})
    End Sub

    Function Scalar(db As clsCommDB.mclsCommDB, strSQL As String, ParamArray objParams() As Object) As Object
        Return clsCommDB.mclsCommDB.fncCommand(db.mcnnMate, strSQL, objParams).ExecuteScalar()
    End Function
End Module
