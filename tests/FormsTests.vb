Imports NUnit.Framework

''' <summary>Builds every form class of a part, as the program does before it shows one.</summary>
<TestFixture>
Public Class FormsTests

    Friend Shared Function BuildEachForm(ByVal part As Reflection.Assembly) As List(Of String)
        Dim failed As New List(Of String)
        For Each t As Type In part.GetTypes()
            If t.IsAbstract OrElse Not GetType(Form).IsAssignableFrom(t) OrElse t.GetConstructor(Type.EmptyTypes) Is Nothing Then Continue For
            Try
                Using f As Form = CType(Activator.CreateInstance(t), Form)
                End Using
            Catch ex As Exception
                Dim inner As Exception = If(ex.InnerException, ex)
                failed.Add(t.FullName & ": " & inner.GetType().Name & " " & inner.Message)
            End Try
        Next
        Return failed
    End Function

    <Test>
    Public Sub EachFormOfHisabSysIsBuilt()
        Dim failed As List(Of String) = BuildEachForm(GetType(HisabSys.oLIB).Assembly)
        Assert.IsEmpty(failed, String.Join(vbLf, failed))
    End Sub

    <Test>
    Public Sub EachFormOfHisabSAPIsBuilt()
        Dim failed As List(Of String) = BuildEachForm(GetType(HisabSAP.Reports).Assembly)
        Assert.IsEmpty(failed, String.Join(vbLf, failed))
    End Sub

End Class
