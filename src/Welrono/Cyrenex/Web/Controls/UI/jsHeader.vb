' Holds one public function, b, whose empty body makes every call return Nothing.
Imports System
Imports System.Web.UI
Imports Microsoft.VisualBasic

Namespace Welrono.Cyrenex.Web.Controls.UI

Public Class jsHeader
        Inherits System.Object
        Public Function b() 
 
        End Function
    End Class

End Namespace
