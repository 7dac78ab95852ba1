' Holds one public function, c, whose empty body makes every call return Nothing.
Imports System
Imports System.Web.UI
Imports Microsoft.VisualBasic

Namespace Welrono.Cyrenex.Web.Controls.UI

Public Class jsFooter
        Inherits System.Object
        Public Function c() 

        End Function
    End Class

End Namespace
