''' <summary>
''' Edits one filter condition for a column. DataType chooses which editor the row shows: a text box
''' for text, number or file size, or a date picker. The Operator, value and AllowBlank properties
''' read and write those controls. The editors stay hidden until ControlsVisible is set, which
''' btnShowHide toggles. Visibility is worked out only at that point, so DataType must be set first.
''' ValidateString reports numeric text that cannot be parsed.
''' </summary>
Public Class FilterControl

    Public Event Changed(ByVal sender As Object)
    Public Sub New()
        InitializeComponent()
        Me.DataType = CField.EFieldType.ftDate

        ' Every editor sits at Top 0, so whichever one is shown fills the same single row, which
        ' fits the Height of 21 set below.
        Me.txtTextValue.Top = 0
        Me.txtNumberValue.Top = 0
        Me.txtFilesizeValue.Top = 0
        Me.dtmValue.Top = 0
        Me.cboOperator.Top = 0
        Me.cboGranularity.Top = 0

        ' Granularity starts at index 1, which FilesizeValue treats as MB, and the operator starts
        ' at index 0, equal to.
        Me.cboGranularity.SelectedIndex = 1
        Me.cboOperator.SelectedIndex = 0
        Me.Height = 21
    End Sub

    Private m_DataType As CField.EFieldType
    Property DataType() As CField.EFieldType
        Get
            Return m_DataType
        End Get
        Set(ByVal value As CField.EFieldType)
            m_DataType = value
        End Set
    End Property

    ''' <summary>
    ''' Indices 0 to 5 must stay in step with the item order of cboOperator in both the getter and
    ''' the setter. No selection gives opNone, and setting opNone leaves the selection unchanged.
    ''' </summary>
    Property [Operator]() As CFilter.EOperator
        Get
            Select Case cboOperator.SelectedIndex()
                Case -1 : Return CFilter.EOperator.opNone
                Case 0 : Return CFilter.EOperator.opEqualTo
                Case 1 : Return CFilter.EOperator.opGreaterThan
                Case 2 : Return CFilter.EOperator.opLessThan
                Case 3 : Return CFilter.EOperator.opGreaterThanOrEqualTo
                Case 4 : Return CFilter.EOperator.opLessThanOrEqualTo
                Case 5 : Return CFilter.EOperator.opNotEqualTo
            End Select
        End Get
        Set(ByVal value As CFilter.EOperator)
            Select Case value
                Case CFilter.EOperator.opEqualTo : Me.cboOperator.SelectedIndex = 0
                Case CFilter.EOperator.opGreaterThan : Me.cboOperator.SelectedIndex = 1
                Case CFilter.EOperator.opLessThan : Me.cboOperator.SelectedIndex = 2
                Case CFilter.EOperator.opGreaterThanOrEqualTo : Me.cboOperator.SelectedIndex = 3
                Case CFilter.EOperator.opLessThanOrEqualTo : Me.cboOperator.SelectedIndex = 4
                Case CFilter.EOperator.opNotEqualTo : Me.cboOperator.SelectedIndex = 5
            End Select
        End Set
    End Property

    ''' <summary>
    ''' For example, "1.5 GB" sets the box to "1.5" and granularity index 2, while "500" has no unit
    ''' suffix and goes into the box whole, with index 1 (MB).
    ''' </summary>
    Property FilesizeValue() As String
        Get
            Return Me.txtFilesizeValue.Text & " " & Me.cboGranularity.Text
        End Get
        Set(ByVal value As String)
            If value.EndsWith(" GB") Then
                Me.txtFilesizeValue.Text = value.Substring(0, value.Length - 3)
                Me.cboGranularity.SelectedIndex = 2
            ElseIf value.EndsWith(" MB") Then
                Me.txtFilesizeValue.Text = value.Substring(0, value.Length - 3)
                Me.cboGranularity.SelectedIndex = 1
            ElseIf value.EndsWith(" KB") Then
                Me.txtFilesizeValue.Text = value.Substring(0, value.Length - 3)
                Me.cboGranularity.SelectedIndex = 0
            Else
                Me.txtFilesizeValue.Text = value
                Me.cboGranularity.SelectedIndex = 1
            End If
        End Set
    End Property

    Property TextValue() As String
        Get
            Return Me.txtTextValue.Text
        End Get
        Set(ByVal value As String)
            Me.txtTextValue.Text = value
        End Set
    End Property

    Property DateValue() As Date
        Get
            ' Returns only the date part; the time of day is dropped.
            Return Me.dtmValue.Value.Date
        End Get
        Set(ByVal value As Date)
            Me.dtmValue.Value = value
        End Set
    End Property


    Property NumberValue() As Double
        Get
            ' Val reads the leading number, so "12abc" gives 12 and an empty box gives 0.
            Return Val(Me.txtNumberValue.Text)
        End Get
        Set(ByVal value As Double)
            ' Str writes the invariant form that Val reads back, whatever the culture.
            Me.txtNumberValue.Text = Trim(Str(value))
        End Set
    End Property

    Property AllowBlank() As Boolean
        Get
            Return Me.chkAllowBlank.Checked
        End Get
        Set(ByVal value As Boolean)
            Me.chkAllowBlank.Checked = value
        End Set
    End Property


    Public Property ControlsVisible() As Boolean
        Get
            ' The shown state is kept in the button caption, where ">" means the editors are
            ' visible.
            Return Me.btnShowHide.Text = ">"
        End Get
        Set(ByVal value As Boolean)
            Me.btnShowHide.Text = IIf(value, ">", "<").ToString
            ' An editor shows only when its type matches DataType and value is True. The operator
            ' list appears for every type except text.
            Me.txtTextValue.Visible = m_DataType = CField.EFieldType.ftText And value
            Me.txtNumberValue.Visible = m_DataType = CField.EFieldType.ftNumber And value
            Me.txtFilesizeValue.Visible = m_DataType = CField.EFieldType.ftFilesize And value
            Me.dtmValue.Visible = m_DataType = CField.EFieldType.ftDate And value
            Me.cboOperator.Visible = Not m_DataType = CField.EFieldType.ftText And value
            Me.cboGranularity.Visible = m_DataType = CField.EFieldType.ftFilesize And value
            Me.chkAllowBlank.Visible = value
        End Set
    End Property

    Private Sub btnShowHide_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnShowHide.Click
        If Not Me.ControlsVisible Then
            Me.ControlsVisible = True
            Me.AutoFocus()
        Else
            Me.ControlsVisible = False
        End If
    End Sub
    Private Sub AutoFocus()
        Select Case Me.DataType
            Case CField.EFieldType.ftText : Me.txtTextValue.Focus()
            Case CField.EFieldType.ftNumber : Me.txtNumberValue.Focus()
            Case CField.EFieldType.ftFilesize : Me.txtFilesizeValue.Focus()
            Case CField.EFieldType.ftDate : Me.dtmValue.Focus()
        End Select
    End Sub

    Public Property ColumnName() As String
        Get
            Return Me.lblColumnName.Text
        End Get
        Set(ByVal value As String)
            Me.lblColumnName.Text = value
        End Set
    End Property

    ''' <summary>
    ''' Checks only while the editors are shown, and only number and file size text. When CDbl
    ''' succeeds, or in any other case, the function ends without a Return and so gives Nothing,
    ''' which means no error.
    ''' </summary>
    Public Function ValidateString() As String
        If Me.ControlsVisible Then
            Select Case Me.DataType
                Case CField.EFieldType.ftNumber
                    Try
                        Dim dblValue As Double = CDbl(Me.txtNumberValue.Text)
                    Catch
                        Return "Invalid number for " & Me.ColumnName
                    End Try
                Case CField.EFieldType.ftFilesize
                    Try
                        Dim dblValue As Double = CDbl(Me.txtFilesizeValue.Text)
                    Catch
                        Return "Invalid filesize for " & Me.ColumnName
                    End Try
            End Select
        End If
    End Function

    Private Sub btnShowHide_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnShowHide.GotFocus
        ' Asks for focus to move on to the label whenever the button gets it.
        Me.lblColumnName.Focus()
    End Sub
End Class
