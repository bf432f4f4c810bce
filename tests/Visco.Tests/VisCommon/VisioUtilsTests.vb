Imports Microsoft.Office.Interop
Imports Solrivel.visCommon
Imports Xunit

''' <summary>
''' 004's VisioUtils reads and writes user cells and custom properties by row name, as the add-in's
''' game information does.
''' </summary>
Public Class VisioUtilsTests
    Private ReadOnly _shape As Visio.Shape = NewShape()
    Private ReadOnly _utils As New VisioUtils()

    <Fact>
    Public Sub UserCell_TextAndFormulaValues()
        ' The Boolean row is written with False as the fourth argument and its text "True" is read
        ' back for CBool. The team name uses True and reads back unchanged.
        _utils.SetUserCell(_shape, "Row_1", "東京B", True, "チーム名", True)
        _utils.SetUserCell(_shape, "OurTeamIsFirst", True.ToString(), False, Nothing, True)
        Assert.Equal("東京B", _utils.GetUserCell(_shape, "Row_1", True, True))
        Assert.True(CBool(_utils.GetUserCell(_shape, "OurTeamIsFirst", False, True)))
        ' For a row that was never written, the last argument decides the result: True gives an
        ' empty string, False gives Nothing.
        Assert.Equal("", _utils.GetUserCell(_shape, "Location", True, True))
        Assert.Null(_utils.GetUserCell(_shape, "Nothing", True, False))
    End Sub

    <Fact>
    Public Sub CustomProperty_TextAndDates()
        _utils.SetCustomProperty(_shape, "Row_1", "晴れ", "天候", Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, True)
        Assert.Equal("晴れ", _utils.GetCustomProperty(_shape, "Row_1"))
        Assert.Equal("天候", _shape.Cells("Prop.Row_1.Label").ResultStr(0))

        Dim day As New Date(2024, 5, 1)
        ' The date is written through DATEVALUE using the date's ToString text, and
        ' GetCustomProperty returns something CDate can turn back into the same date.
        _shape.Cells("Prop.Row_1").FormulaForce = "DATEVALUE(""" & day.ToString() & """)"
        Assert.Equal(day, CDate(_utils.GetCustomProperty(_shape, "Row_1")))
        ' DATETIME takes a day fraction: 18:30 is 18.5 / 24 ≈ 0.7708 days. Only the time of day is
        ' compared.
        _shape.Cells("Prop.Row_1").FormulaForce = "DATETIME(" & New TimeSpan(18, 30, 0).TotalDays & ")"
        Assert.Equal(New TimeSpan(18, 30, 0), CDate(_utils.GetCustomProperty(_shape, "Row_1")).TimeOfDay)
    End Sub
End Class
