' Declares one public module-level FrmShedule field, visible across the namespace.
Namespace Shedule
Module Module1

    Public F1 As FrmShedule

End Module
End Namespace
