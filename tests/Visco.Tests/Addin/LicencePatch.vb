Imports HarmonyLib
Imports Xunit

' Collections run one after another, so the licence patch is never in place while other tests run.
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' The only place of the VB tests that steps over the licence check: a Harmony prefix on
''' SolrivelLicenseManager.Validate, installed for the "Play" collection and removed after it, so that a job's path after
''' the check runs as the program joins it.
''' </summary>
Public NotInheritable Class LicencePatch
    Implements IDisposable

    Private Const Id As String = "visco.tests.licence"
    Private ReadOnly _harmony As New Harmony(Id)

    Public Sub New()
        _harmony.Patch(AccessTools.Method(GetType(Global.Solrivel.Foundation.SolrivelLicenseManager), "Validate"),
                       prefix:=New HarmonyMethod(GetType(LicencePatch), NameOf(SkipValidate)))
    End Sub

    Private Shared Function SkipValidate(ByRef __result As System.ComponentModel.License) As Boolean
        __result = Nothing
        Return False
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        _harmony.UnpatchAll(Id)
    End Sub
End Class

<CollectionDefinition("Play")>
Public Class PlayCollection
    Implements ICollectionFixture(Of LicencePatch)
End Class
