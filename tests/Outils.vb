Imports System.Reflection

' The tests share one form at a time, UDP port 2008 and settings.xml.
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

Module Outils

    ''' <summary>
    ''' settings.xml where Settings keeps it, beside the program's assembly.
    ''' </summary>
    Function FichierSettings() As String
        Return IO.Path.GetDirectoryName(GetType(FormMain).Assembly.Location) + "\settings.xml"
    End Function

    ''' <summary>
    ''' Shows a FormMain as the program does, and closes it whatever the test's outcome, since its
    ''' UDP thread would keep the test host alive.
    ''' </summary>
    Sub AvecFormulaire(ByVal test As Action(Of FormMain))
        Dim f As New FormMain
        f.Show()
        Try
            test(f)
        Finally
            f.Close()
        End Try
    End Sub

    Function Attendre(ByVal condition As Func(Of Boolean)) As Boolean
        Dim fin = DateTime.Now.AddSeconds(5)
        While Not condition() AndAlso DateTime.Now < fin
            Application.DoEvents()
            Threading.Thread.Sleep(10)
        End While
        Return condition()
    End Function

    ''' <summary>
    ''' Raises a mouse or key event on a control the way its window would.
    ''' </summary>
    Sub Evenement(ByVal controle As Control, ByVal methode As String, ByVal e As EventArgs)
        controle.GetType.GetMethod(methode, BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(controle, {e})
    End Sub

End Module
