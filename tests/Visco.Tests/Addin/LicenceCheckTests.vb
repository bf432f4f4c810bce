Imports Xunit

''' <summary>In the program the licence check stays in force: a pitch ends in the add-in's own error message.</summary>
Public Class LicenceCheckTests
    <Fact>
    Public Sub PitchEndsInTheAddinsErrorMessage()
        Using host As New AddinHost()
            host.Run(Box & "2 先攻_1 1/1")
            Assert.StartsWith("Visco for Baseball: Visco for Baseball に必要な情報が変更されたか", host.Dialogs.Single())
        End Using
    End Sub
End Class
