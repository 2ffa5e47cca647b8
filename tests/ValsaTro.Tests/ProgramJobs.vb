''' <summary>Jobs 1-5: the start behind the registration check, the tray, the configuration and the logs.</summary>
<Collection("printer")>
Public Class ProgramJobs

    <Fact>
    Public Sub SaveConfigurationWritesEverySettingToTheIni()
        Dim f = Start()
        File.Delete(Dir & "\ValsaTro.ini")
        Dim seen As New List(Of String)
        Answering(Function(fm)
                      If fm.GetType().Name.Contains("MessageBox") Then seen.Add(String.Join("|", fm.Controls.Cast(Of Control).Select(Function(c) c.GetType().Name & ":" & c.Text)))
                      Return ClickMsgBox(fm, "OK")
                  End Function,
                  Sub()
                      f.btnModificaConfig.PerformClick()
                      Assert.True(f.GroupBox4.Enabled)
                      f.txtPagCASH.Text = "CASSA"
                      f.btnModificaConfig.PerformClick()
                  End Sub)
        Assert.False(f.GroupBox4.Enabled)
        Dim ini As New ValsaTro.IniFile(Dir & "\ValsaTro.ini")
        Assert.Equal("CASSA", ini.GetString("ValsaTro", "PagCASH_descrizione", ""))
        Assert.Equal("ETH2", ini.GetString("ValsaTro", "PortType", ""))
        Assert.Equal(1, ini.GetInteger("ValsaTro", "RTPagCASH", 0))
        Assert.Contains(seen, Function(s) s.Contains("prossimo avvio"))
    End Sub
End Class
