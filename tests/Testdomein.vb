Imports System.Reflection
Imports System.Threading

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Each test runs in a domain of its own, entered as this program is, so that the add-in reads this
''' program's config file, which is the add-in's own, and its module starts afresh. There the test
''' runs on a UI thread.
''' </summary>
Public Module Testdomein

    Public Sub Main()
    End Sub

    ''' <summary>True outside the test's domain, after the test ran there; False inside it.</summary>
    Function InEigenDomein() As Boolean
        If AppDomain.CurrentDomain.GetData("test") IsNot Nothing Then Return False
        Dim methode = New StackFrame(1).GetMethod()
        Dim programma = New Uri(Assembly.GetExecutingAssembly().CodeBase).LocalPath
        Dim domein = AppDomain.CreateDomain(methode.Name, Nothing, New AppDomainSetup With {.ApplicationBase = AppDomain.CurrentDomain.BaseDirectory, .ConfigurationFile = programma & ".config"})
        Try
            domein.ExecuteAssembly(programma)
            domein.SetData("test", methode.DeclaringType.FullName & ":" & methode.Name)
            domein.DoCallBack(AddressOf Uitvoeren)
            Dim fout = CStr(domein.GetData("fout"))
            If fout IsNot Nothing Then Throw New Xunit.Sdk.XunitException(fout)
        Finally
            AppDomain.Unload(domein)
        End Try
        Return True
    End Function

    Private Sub Uitvoeren()
        Dim test = CStr(AppDomain.CurrentDomain.GetData("test")).Split(":"c)
        Dim draad As New Thread(Sub()
                                    Try
                                        Dim klasse = Assembly.GetExecutingAssembly().GetType(test(0))
                                        klasse.GetMethod(test(1)).Invoke(Activator.CreateInstance(klasse), Nothing)
                                    Catch ex As TargetInvocationException
                                        AppDomain.CurrentDomain.SetData("fout", ex.InnerException.ToString())
                                    End Try
                                End Sub)
        draad.SetApartmentState(ApartmentState.STA)
        draad.Start()
        draad.Join()
    End Sub
End Module
