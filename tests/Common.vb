' WinForms code of Hisab runs on a single-threaded apartment, as in the program.
<Assembly: NUnit.Framework.Apartment(System.Threading.ApartmentState.STA)>

''' <summary>A company made from the template and opened as a user does it: Company > Open, frmOPENCO answered with
''' the new company, OK to the messages on the way; deleted after.</summary>
Friend Class TestCompany
    Friend Shared Function Open(name As String) As String
        ' the install folder holds the program's files, as oLIB.Versions reads HisabSys.dll there
        IO.File.Copy(GetType(HisabSys.oLIB).Assembly.Location, IO.Path.Combine(SqlServerStandIn.Home, "HisabSys.dll"), True)
        DbTests.UseCatalog("hisab")
        NUnit.Framework.Assert.IsTrue(HisabSys.SystemData.Master.IsValidCompanyTableSure)
        Dim co = HisabSys.SystemData.Company.Master.CreateNewCompanyThermo(name, New Date(2024, 4, 1))
        NUnit.Framework.Assert.IsNotEmpty(co)
        Dim failed = FormsTests.WithWatch(Sub() HisabSys.SystemData.Company.Dialogs.CompanyOpen(), Nothing,
                               Function(f)
                                   If f.GetType.Name = "frmMSG" Then ' e.g. the catalog update from the backup on the first open
                                       f.Later(New MethodInvoker(AddressOf CType(f.Controls.Find("btnOK", True)(0), Button).PerformClick))
                                       Return True
                                   End If
                                   If f.GetType.Name <> "frmOPENCO" Then Return False
                                   Dim lv = CType(f.Controls.Find("lstViewCO1", True)(0), ListView)
                                   lv.Items.Cast(Of ListViewItem).First(Function(i) i.SubItems(1).Text.Trim = co).Selected = True
                                   f.Later(New MethodInvoker(AddressOf CType(f.Controls.Find("btnOK1", True)(0), Button).PerformClick))
                                   Return True
                               End Function)
        NUnit.Framework.Assert.IsEmpty(failed, String.Join(vbLf, failed))
        NUnit.Framework.Assert.AreEqual(co, HisabSys.SystemData.Company.Master.CurCode)
        Return co
    End Function

    Friend Shared Sub Delete(co As String)
        If String.IsNullOrEmpty(co) Then Return
        ' the delete's progress window takes the main window as its owner: a fixture's own main window is gone by now
        If HisabSys.SystemData.Master.MainForm IsNot Nothing AndAlso HisabSys.SystemData.Master.MainForm.IsDisposed Then HisabSys.SystemData.Master.SetMainForm(New Form)
        HisabSys.SystemData.Company.Master.Co_Close()
        DbTests.UseCatalog("hisab")
        NUnit.Framework.Assert.IsTrue(HisabSys.SystemData.Company.Master.del(co, True))
        ' the program asks once per run whether any company exists (frmSystemDataView did, with this one present)
        GetType(HisabSys.SystemData.Company.Status).GetField("isAnyCompanyPresent_v", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Static).SetValue(Nothing, False)
    End Sub
End Class

Friend Module Ui
    ''' <summary>Runs work on the control's UI thread later, as BeginInvoke does. Mono keeps an exception thrown there for
    ''' an EndInvoke that nobody calls; it is handed on to Application.ThreadException, where .NET raises it.</summary>
    <Runtime.CompilerServices.Extension>
    Friend Sub Later(c As Control, work As MethodInvoker)
        c.BeginInvoke(New MethodInvoker(Sub()
                                            Try
                                                work()
                                            Catch ex As Exception
                                                Application.OnThreadException(ex)
                                            End Try
                                        End Sub))
    End Sub
End Module
