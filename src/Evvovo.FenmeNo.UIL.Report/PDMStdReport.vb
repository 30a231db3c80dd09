' Gives callers an instance-based facade over the shared report settings and the report forms.
' Each write-only property copies its value straight into the matching shared ReportParameter
' property, so a value set through one PDMStdReport instance is visible through every other
' instance and stays until it is overwritten. Callers set the properties they need first, then
' call one of the methods that open a report form. CheckPartToDoc stands apart: it runs a
' rule-selection dialog and a document check and returns a message string.
Imports System.Windows.Forms
Imports Evvovo.FenmeNo.Common.Resource
Imports Evvovo.FenmeNo.BRL.Report
Imports Evvovo.FenmeNo.UIL.View
Imports Microsoft.VisualBasic.ControlChars

Public Class PDMStdReport

    ''' <summary>
    ''' Write-only: the class keeps no copy of any value, so nothing can be read back here; read
    ''' ReportParameter instead.
    ''' </summary>
    Public WriteOnly Property Viewtype() As Integer
        Set(ByVal Value As Integer)
            ReportParameter.Viewtype = Value
        End Set
    End Property

    Public WriteOnly Property PrdOrPart() As String
        Set(ByVal Value As String)
            ReportParameter.PrdOrPart = Value
        End Set
    End Property

    Public WriteOnly Property StrId() As String
        Set(ByVal Value As String)
            ReportParameter.StrId = Value
        End Set
    End Property

    Public WriteOnly Property PrdInnercode() As String
        Set(ByVal Value As String)
            ReportParameter.PrdInnercode = Value
        End Set
    End Property

    Public WriteOnly Property IsProduct() As Boolean
        Set(ByVal Value As Boolean)
            ReportParameter.IsProduct = Value
        End Set
    End Property

    Public WriteOnly Property StatusId() As String
        Set(ByVal Value As String)
            ReportParameter.StatusId = Value
        End Set
    End Property

    Public WriteOnly Property StrDate() As String
        Set(ByVal Value As String)
            ReportParameter.StrDate = Value
        End Set
    End Property

    Public WriteOnly Property IsDate() As Boolean
        Set(ByVal Value As Boolean)
            ReportParameter.IsDate = Value
        End Set
    End Property

    Public WriteOnly Property IsOutputDoc() As Boolean
        Set(ByVal Value As Boolean)
            ReportParameter.IsOutputDoc = Value
        End Set
    End Property
    Public WriteOnly Property IsSign() As Boolean
        Set(ByVal Value As Boolean)
            ReportParameter.IsSign = Value
        End Set
    End Property

    Public WriteOnly Property OrderID() As String
        Set(ByVal Value As String)
            ReportParameter.OrderID = Value
        End Set
    End Property

    Public WriteOnly Property bParaCad() As Boolean
        Set(ByVal Value As Boolean)
            ReportParameter.bParaCad = Value
        End Set
    End Property
    Public WriteOnly Property ChangeId() As String
        Set(ByVal Value As String)
            ReportParameter.ChangeId = Value
        End Set
    End Property
    Public WriteOnly Property ReportId() As String
        Set(ByVal Value As String)
            ReportParameter.ReportId = Value
        End Set
    End Property

    ''' <summary>
    ''' Show returns at once, so this method ends while the form is still open and the caller does
    ''' not wait for it.
    ''' </summary>
    Public Sub DefineReport()
        Dim GUI As New FrmReport
        GUI.Show()
    End Sub

    Public Sub DefineReportDot()
        Dim GUI As New FrmReportDot
        GUI.Show()
    End Sub

    Public Sub OutputReport()
        Dim GUI As New FrmReportOutPut
        GUI.Show()
    End Sub
    Public Sub OutputReportDoc()
        Dim GUI As New FrmReportOutPutDoc
        GUI.Show()
    End Sub

    ''' <summary>
    ''' Opens the same form as OutputReport but modally, so the call blocks until the user closes
    ''' the form and the caller can rely on that work being finished afterwards.
    ''' </summary>
    Public Sub OutputReportM()
        Dim GUI As New FrmReportOutPut
        GUI.ShowDialog()

    End Sub
    Public Sub OutputReportDocM()
        Dim GUI As New FrmReportOutPutDoc
        GUI.ShowDialog()
    End Sub

    ''' <summary>
    ''' Returns a message for the caller to display, not a status code. It returns the C_cancel
    ''' resource text when the user picks no rule or anything throws, and the M_prostruallrelimgdoc
    ''' text when the check comes back empty. Otherwise it returns the CheckPartHasDoc string
    ''' unchanged. Because exceptions also map to the cancel text, a caller cannot tell a failure
    ''' from a cancellation.
    ''' </summary>
    Public Function CheckPartToDoc(ByVal User As String, ByVal Host As String, ByVal PartID As String, ByVal PartVer As Integer, ByVal Viewtype As Integer) As String
        Dim StrHasDoc As String

        Try
            Dim StrWhere As String = ""
            Dim frm As New FrmCollection
            With frm
                .ReportForm = True
                .CmdAddAND.Enabled = False
                .CmdAddOR.Enabled = False
                .Text = ResourceComm.GetResourceInfo("M_selecheckrule")
                ' StrWhere is read after the modal dialog closes and before Dispose. A form shown
                ' with ShowDialog is not disposed when it closes, so the explicit Dispose releases
                ' it.
                .ShowDialog()
                StrWhere = .StrWhere
                .Dispose()
            End With
            If StrWhere = "" Then
                Return ResourceComm.GetResourceInfo("C_cancel")
            End If
            StrHasDoc = ReportCommfunc.CheckPartHasDoc(User, Host, PartID, PartVer, StrWhere, Viewtype)

            If StrHasDoc = "" Then
                Return ResourceComm.GetResourceInfo("M_prostruallrelimgdoc")
            Else
                Return StrHasDoc
            End If
        Catch ex As Exception
            Return ResourceComm.GetResourceInfo("C_cancel")
        End Try

    End Function

End Class
