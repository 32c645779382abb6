''' <summary>
''' Workflow kinds numbered from 0, so Workflow is the default.
''' </summary>
Public Enum WorkflowType
    Workflow
    Parallel
    Async
    Table
    Procedure
    File
    Bulk
End Enum
