' Declares the handler signature for the asynchronous CancelaCFDISAT completion event, taking the
' sender and a CancelaCFDISATCompletedEventArgs from this namespace.
Option Strict Off
Option Explicit On

Imports System
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace ReferenceCancelacionPre
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.5420")>  _
    Public Delegate Sub CancelaCFDISATCompletedEventHandler(ByVal sender As Object, ByVal e As CancelaCFDISATCompletedEventArgs)
End Namespace
