' Namespaces of the framework that the program's files import without reading a member from them.
' Each holds only this marker module so that the namespace exists for the Imports / using lines.
Namespace Utils
    Friend Module NamespaceMarker
    End Module
End Namespace
Namespace Card
    Friend Module NamespaceMarker
    End Module
End Namespace
Namespace Reports
    Friend Module NamespaceMarker
    End Module
End Namespace
Namespace Schedule
    Friend Module NamespaceMarker
    End Module
End Namespace
Namespace Presentation
    Friend Module NamespaceMarker
    End Module
End Namespace
Namespace Utilities
    Friend Module NamespaceMarker
    End Module
End Namespace
Namespace ServicioTimbradoCFDI33
    Friend Module NamespaceMarker
    End Module
End Namespace
Namespace eBookCustomFilters
    Friend Module NamespaceMarker
    End Module
End Namespace
Namespace Common.Forms
    Friend Module NamespaceMarker
    End Module
End Namespace
Namespace eBOOK.Framework
    Friend Module NamespaceMarker
    End Module
End Namespace
Namespace Global.dx_Filter
    Friend Module NamespaceMarker
    End Module
End Namespace
Namespace My.Resources
    Friend Module NamespaceMarker
    End Module
End Namespace
