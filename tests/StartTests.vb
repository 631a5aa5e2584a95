''' <summary>Start and F1 終了, and the database rule they rest on.</summary>
Public Class StartTests

    <Fact>
    Public Sub Start_OpensWithTitleHeaderStoresAndNumbers()
        Dim s As New Screen()
        ' The constructor has emptied HINWANM, so this row, inserted before Start, is the only
        ' entry that cboYOYAKU can list.
        Screen.Exec("insert into HINWANM values (1, 1, 5, '夏の割引', 20260701, 99999999, 1, 'SK0550')")
        s.Start()
        Using s
            s.Ui(Sub()
                     Assert.Equal("SK0550品番割引入力", s.Form.Text)
                     Assert.Equal("品番割引入力", s.Form.CntHP.mcntHP_NAME(0))
                     Assert.Equal("1", s.Form.CntHP.mcntHP_NAME(4))
                     Assert.Equal("1", s.Form.CntHP.mcntHP_NAME(6))
                     Assert.Equal("1", s.Form.CntHP.mcntHP_NAME(8))
                     Assert.Equal("山田 太郎", s.Form.CntHP.mcntHP_NAME(9))
                     Assert.Equal(3, s.Form.cboTenpo.Items.Count)
                     Assert.Equal("1", s.Form.txtTenpo.Text)
                     Assert.Equal("本店", s.Form.lblTenpoNM.Text)
                     Assert.True(s.Form.txtTenpo.Enabled)
                     Assert.Equal(3, gdtbMAKER.Rows.Count)
                     Assert.Equal(1, s.Form.cboYOYAKU.Items.Count)
                 End Sub)
            Assert.Empty(s.Messages)
        End Using
    End Sub

    <Fact>
    Public Sub Start_OtherWorkingStore_IsFixedAndLocked()
        ' Setting the working store to 2 makes the program fix the store field to 2 and lock it.
        ' The focus then starts on txtYOYAKU.
        Using s As Screen = Screen.Open("Xml処理店舗=2")
            s.Ui(Sub()
                     Assert.Equal("2", s.Form.txtTenpo.Text)
                     Assert.Equal("駅前店", s.Form.lblTenpoNM.Text)
                     Assert.False(s.Form.txtTenpo.Enabled)
                     Assert.False(s.Form.cboTenpo.Enabled)
                     Assert.Same(s.Form.txtYOYAKU, Screen.Focused(s.Form))
                 End Sub)
        End Using
    End Sub

    <Fact>
    Public Sub F1_ClosesAndWritesTheStaffBack()
        Dim s As Screen = Screen.Open("Xml担当者=2", "Xml担当Level=0")
        Using s
            ' The form is gone after the key down, and Screen.KeyUp skips the key up when the form
            ' is disposed.
            s.Key(Keys.F1)
            Assert.True(s.Form.IsDisposed)
            Assert.Equal(ConnectionState.Closed, gobjCommDB.mcnnMate.State)
        End Using
        ' Dispose waits for the program's thread to end before the settings file is read back. The
        ' level reads 5 and not the 0 set at Open, so the program writes it on exit.
        Assert.Equal("2", Screen.Setting("Xml担当者"))
        Assert.Equal("5", Screen.Setting("Xml担当Level"))
    End Sub

    <Fact>
    Public Sub FailingStatement_ReturnsMinusOneAndIsLogged()
        Dim log As String = IO.Path.Combine(Screen.Folder, "LOG", "NnsMateERR.log")
        ' The log is deleted first so that the text read at the end comes only from this run.
        If IO.File.Exists(log) Then IO.File.Delete(log)
        Using s As Screen = Screen.Open()
            s.Ui(Sub()
                     Dim dr As System.Data.OracleClient.OracleDataReader = Nothing
                     Assert.Equal(-1, modSK0550MF_Get.Read("select NOPE from HINWARI", dr))
                     ' The constructor has already emptied HINWARI, so the delete reports 0 rows.
                     Assert.Equal(0, modSK0550MF_Get.ExecuteNonQuery("delete from HINWARI"))
                 End Sub)
        End Using
        Dim text As String = IO.File.ReadAllText(log)
        ' The program name, a tab and the failed SQL text are expected together in the log.
        Assert.Contains("SK0550" & vbTab & "select NOPE from HINWARI", text)
    End Sub
End Class
