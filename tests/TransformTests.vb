' Chains of steps loaded from a field's XML and run through CTextTransforms.Transform, as CField does.
Public Class TransformTests

    ''' <summary>
    ''' The steps are wrapped in a single &lt;field&gt; root so LoadXml accepts them, and
    ''' CTextTransforms reads its chain from that node.
    ''' </summary>
    Private Function Run(ByVal strText As String, ByVal strSteps As String) As String
        Dim oXMLDom As New Xml.XmlDocument
        oXMLDom.LoadXml("<field>" & strSteps & "</field>")
        Return New CTextTransforms(New CXMLNode(oXMLDom.DocumentElement)).Transform(strText)
    End Function

    <Fact>
    Public Sub TextToStepsKeepTheSpanBetweenMatchAndCursor()
        ' Traced: the cursor starts at the end, and the text kept runs from just after the last
        ' "</b>" to the cursor, so "<b>x</b>yz" gives "yz".
        Assert.Equal("yz", Run("<b>x</b>yz", "<positionatreverse/><texttoreverse text='&lt;/b&gt;'/>"))
        Assert.Equal("abc", Run("abcd", "<positionat text='d'/><texttoreverse/>"))
        Assert.Equal("700 MB", Run("Size: 700 MB", "<positionafter text='Size: '/><textto/>"))
    End Sub

    <Fact>
    Public Sub StepsLeaveTheCursorInsideTheChangedText()
        Assert.Equal("!abc", Run("""abc""", "<removeboundingquotes/><insert text='!'/>"))
        ' The insert lands wherever the cursor was left, so a cursor at the end gives "abc!"
        ' instead of "!abc".
        Assert.Equal("abc!", Run("""abc""", "<positionatreverse/><removeboundingquotes/><insert text='!'/>"))
        Assert.Equal("Size: 700", Run("700 MB", "<positionat text='MB'/><convertfilesizetomb/><insert text='Size: '/>"))
    End Sub

    <Fact>
    Public Sub AddValueAddsToTheNumber()
        Assert.Equal("42", Run("41", "<addvalue value='1'/>"))
    End Sub

    <Fact>
    Public Sub DateDifferenceZeroesTheMinutesOnlyWithNoHoursOrMinutes()
        Dim dNow As Date = Now
        ' The seconds are dropped and a one-minute margin is allowed on each side, in case the
        ' clock passes a minute boundary.
        dNow = dNow.AddSeconds(-dNow.Second)
        Assert.InRange(Date.Parse(Run("45m", "<datedifference/>")), dNow.AddMinutes(-46), dNow.AddMinutes(-44))
        Assert.InRange(Date.Parse(Run("1h30m", "<datedifference/>")), dNow.AddMinutes(-91), dNow.AddMinutes(-89))
        ' With no hours or minutes, the result is midnight, which is why it equals Today exactly.
        Assert.Equal(Today.AddDays(-3), Date.Parse(Run("3d", "<datedifference/>")))
    End Sub

End Class
