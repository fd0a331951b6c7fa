''' <summary>
''' Slips seen when the merged program was used as a new user uses it.
''' </summary>
Public Class VerifyTests

    ''' <summary>
    ''' A credit saved with Save and Exit keeps the route the save builds ("CR" and the default
    ''' reason's code), though Mono's Close validates every box and the route box shows none.
    ''' </summary>
    <Fact>
    Public Sub SaveAndExitKeepsTheCreditRoute()
        ObjSettings.BlnOrdEntryV2 = False
        ObjSettings.IntModeIndex = 0
        ObjSettings.StrSlsmnNo = "12"
        ObjSettings.BlnAllowCR = True
        ObjSettings.StrReasons = "D-Damaged,E-Expired"
        Using host As New FtpHost()
            host.UseInSettings()
            Assert.True(ObjSettings.ObjHostServer.ImportCustomerFile() AndAlso ObjSettings.ObjHostServer.ImportItemFile())
        End Using
        ObjSettings.ObjSelOrder = New ClsSQLOrder With {.StrCustNum = "100003", .IntType = 1}
        Assert.True(ObjSettings.ObjSelOrder.SaveOrder())
        Assert.True(ObjSettings.ObjSelOrder.ObjLines.AddItem("200102", 1, "0"))
        Dim intOrderID As Integer = ObjSettings.ObjSelOrder.IntOrderID

        Dim ed As New frmDEPOrderEdit
        Using w As New DialogWatcher(Function(f As Form)
                                         If f IsNot ed Then Return False
                                         ed.BeginInvoke(New MethodInvoker(AddressOf ed.btnExit.PerformClick))
                                         Return True
                                     End Function)
            ed.Dialog_Load(intOrderID.ToString)
        End Using
        Dim objOrder As New ClsSQLOrder
        Assert.True(objOrder.LoadOrder(intOrderID))
        Assert.Equal("CRD", objOrder.StrRoute)
    End Sub

End Class
