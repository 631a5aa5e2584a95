''' <summary>Jobs 1 Start and 13 F1 終了, and the database rule they rest on.</summary>
Public Class StartTests

    <Fact>
    Public Sub Start_OpensWithTitleHeaderStoresAndNumbers()
        Using s As Screen = Screen.Open()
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
                 End Sub)
            Assert.Empty(s.Messages)
        End Using
    End Sub

    <Fact>
    Public Sub F1_ClosesAndWritesTheStaffBack()
        Dim s As Screen = Screen.Open("Xml担当者=2")
        Using s
            s.Key(Keys.F1)
            Assert.True(s.Form.IsDisposed)
        End Using
        Assert.Equal("2", Screen.Setting("Xml担当者"))
        Assert.Equal("5", Screen.Setting("Xml担当Level"))
    End Sub
End Class
