' Replaces Microsoft.Samples (the task dialog sample), not available here.
Namespace Microsoft.Samples
    Public Enum TaskDialogIcon
        None
        Warning
        Information
    End Enum
End Namespace
