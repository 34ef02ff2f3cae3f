Imports System.Reflection
Imports System.Windows.Forms
Imports Microsoft.Win32
Imports Xunit

''' <summary>
''' Checks three frmInicio and frmFinaliza behaviours, reaching private members by reflection and
''' faking registry keys for the .NET Framework check.
''' </summary>
Public Class FrmInicioTests

    <Fact>
    Public Sub VerificarFrameWorkTakesTheNewestVersionInstalled()
        Const ndp As String = "SOFTWARE\Microsoft\NET Framework Setup\NDP\"
        ' These members are private, so they are looked up by name; after a rename the lookup
        ' returns Nothing and Invoke throws.
        Dim verificar As MethodInfo = GetType(frmInicio).GetMethod("verificarFrameWork", BindingFlags.NonPublic Or BindingFlags.Instance)
        Dim ultimo As FieldInfo = GetType(frmInicio).GetField("ultimoFrameWork", BindingFlags.NonPublic Or BindingFlags.Instance)
        Using forma As New frmInicio
            ' Mono's registry has no such keys: nothing is installed.
            verificar.Invoke(forma, Nothing)
            Assert.False(forma.frameWorkOK)
            Assert.Equal("", ultimo.GetValue(forma))
            Try
                ' v3.0 and v3.5 have Install = 1 and v4\Full has 0, so 3.5 is expected: a key with
                ' Install 0 must not count as installed.
                Registry.LocalMachine.CreateSubKey(ndp & "v3.0").SetValue("Install", 1)
                Registry.LocalMachine.CreateSubKey(ndp & "v3.5").SetValue("Install", 1)
                Registry.LocalMachine.CreateSubKey(ndp & "v4\Full").SetValue("Install", 0)
                verificar.Invoke(forma, Nothing)
                Assert.True(forma.frameWorkOK)
                Assert.Equal("3.5", ultimo.GetValue(forma))
            Finally
                ' In Finally, so a failed assert still removes the created keys before later
                ' tests.
                Registry.LocalMachine.DeleteSubKeyTree("SOFTWARE\Microsoft\NET Framework Setup")
            End Try
        End Using
    End Sub

    <Fact>
    Public Sub WithoutAPartialFileFourGigabytesAreStillRequired()
        Using forma As New frmInicio
            Assert.Equal(4000000000L, forma.tamArchivo)
        End Using
    End Sub

    <Fact>
    Public Sub FinalizarBeforeAnyPageLoadsAsksInsteadOfFailing()
        Using forma As New frmFinaliza
            forma.Show()
            ' Answers the "Desea FINALIZAR igualmente?" box by closing it.
            Dim responder As New Timer With {.Interval = 500}
            AddHandler responder.Tick, Sub()
                                           For Each abierta As Form In Application.OpenForms.Cast(Of Form).ToList()
                                               If abierta IsNot forma Then abierta.Close()
                                           Next
                                       End Sub
            responder.Start()
            GetType(frmFinaliza).GetMethod("btnFinalizar_Click", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(forma, {forma, EventArgs.Empty})
            responder.Stop()
            ' Dismissing the box without confirming must leave envio False.
            Assert.False(forma.envio)
        End Using
    End Sub

End Class
