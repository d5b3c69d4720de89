Option Strict On
Option Explicit On

Namespace My.Resources

    ''' <summary>The service's texts of its workflow mails and notices (My.Resources), read from Resources.resx.</summary>
    <Global.Microsoft.VisualBasic.HideModuleName()>
    Friend Module Resources

        Private resourceMan As Global.System.Resources.ResourceManager

        Friend ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If resourceMan Is Nothing Then
                    resourceMan = New Global.System.Resources.ResourceManager("WF_Email_Service.Resources", GetType(Resources).Assembly)
                End If
                Return resourceMan
            End Get
        End Property

        Friend Property Culture() As Global.System.Globalization.CultureInfo
            Get
                Return resourceCulture
            End Get
            Set(ByVal value As Global.System.Globalization.CultureInfo)
                resourceCulture = value
            End Set
        End Property

        Private resourceCulture As Global.System.Globalization.CultureInfo

        Friend ReadOnly Property AlertType1() As String
            Get
                Return ResourceManager.GetString("AlertType1", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property AlertType2() As String
            Get
                Return ResourceManager.GetString("AlertType2", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property capAction() As String
            Get
                Return ResourceManager.GetString("capAction", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property capActionBy() As String
            Get
                Return ResourceManager.GetString("capActionBy", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property capActionOn() As String
            Get
                Return ResourceManager.GetString("capActionOn", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property capAssignTo() As String
            Get
                Return ResourceManager.GetString("capAssignTo", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property capCancelby() As String
            Get
                Return ResourceManager.GetString("capCancelby", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property capCancelOn() As String
            Get
                Return ResourceManager.GetString("capCancelOn", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property capComments() As String
            Get
                Return ResourceManager.GetString("capComments", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property capCompletedBy() As String
            Get
                Return ResourceManager.GetString("capCompletedBy", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property capCompletedOn() As String
            Get
                Return ResourceManager.GetString("capCompletedOn", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property capCurrentStep() As String
            Get
                Return ResourceManager.GetString("capCurrentStep", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property capDue() As String
            Get
                Return ResourceManager.GetString("capDue", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property capInitiatedBy() As String
            Get
                Return ResourceManager.GetString("capInitiatedBy", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property capInitiatedOn() As String
            Get
                Return ResourceManager.GetString("capInitiatedOn", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property capPrevStep() As String
            Get
                Return ResourceManager.GetString("capPrevStep", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property capStep() As String
            Get
                Return ResourceManager.GetString("capStep", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property capWFDocs() As String
            Get
                Return ResourceManager.GetString("capWFDocs", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property day1() As String
            Get
                Return ResourceManager.GetString("day1", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property day2() As String
            Get
                Return ResourceManager.GetString("day2", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property day3() As String
            Get
                Return ResourceManager.GetString("day3", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property day4() As String
            Get
                Return ResourceManager.GetString("day4", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property day5() As String
            Get
                Return ResourceManager.GetString("day5", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property day6() As String
            Get
                Return ResourceManager.GetString("day6", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property day7() As String
            Get
                Return ResourceManager.GetString("day7", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property StepNoAction() As String
            Get
                Return ResourceManager.GetString("StepNoAction", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property WFActivity1() As String
            Get
                Return ResourceManager.GetString("WFActivity1", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property WFActivity2() As String
            Get
                Return ResourceManager.GetString("WFActivity2", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property WFActivity3() As String
            Get
                Return ResourceManager.GetString("WFActivity3", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property WFActivity4() As String
            Get
                Return ResourceManager.GetString("WFActivity4", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property WFActivity5() As String
            Get
                Return ResourceManager.GetString("WFActivity5", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property WFActivity6() As String
            Get
                Return ResourceManager.GetString("WFActivity6", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property WFActivitybody() As String
            Get
                Return ResourceManager.GetString("WFActivitybody", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property WFActivityFooter() As String
            Get
                Return ResourceManager.GetString("WFActivityFooter", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property WFActivitySubject() As String
            Get
                Return ResourceManager.GetString("WFActivitySubject", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property WFNB_OVERDUE() As String
            Get
                Return ResourceManager.GetString("WFNB_OVERDUE", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property WFNoAction() As String
            Get
                Return ResourceManager.GetString("WFNoAction", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property WFNT_OVERDUE() As String
            Get
                Return ResourceManager.GetString("WFNT_OVERDUE", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property WFODsubject() As String
            Get
                Return ResourceManager.GetString("WFODsubject", resourceCulture)
            End Get
        End Property

    End Module

End Namespace
