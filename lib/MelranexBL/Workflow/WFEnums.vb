''' <summary>When a step transition fires. 0 is a transition the participants choose when they
''' complete the step; the others are triggered.</summary>
Public Enum TransOccursWhen
    OnCompletion = 0
    OnFirstCompletion = 1
    BeforeDocumentCheckin = 2
    TransTo = 3
End Enum

''' <summary>How a workflow instance was started.</summary>
Public Enum WFTriggerType
    User = 0
    UserTrigger = 0
End Enum

''' <summary>How a user action assigns the work on: Next follows the chosen transition once the
''' step is complete; Transition forces it (the service's action on an overdue step).</summary>
Public Enum WFAssignType
    [Next] = 0
    Transition = 1
End Enum

''' <summary>Why a step or an instance closed: a participant's (part) completion, or no action in
''' time.</summary>
Public Enum WFCompletion_Cancel_Type
    PartCompletion = 0
    No_Action = 1
End Enum

''' <summary>How often a user gets workflow e-mail alerts.</summary>
Public Enum WFFrequencyType
    Immediate = 0
End Enum

''' <summary>How much a business-layer list returns.</summary>
Public Enum DataFillFormat
    Dataset = 0
    FullDetails = 1
End Enum
