' Declares the handler signatures for when four JalmeriaWebService calls complete, one delegate
' per call. Each handler gets the object that raised the event and an event-args type named after
' the same call, so a handler written for one call's result type cannot be attached to another's.
' Under Option Strict On, a handler has to convert values from those args explicitly.
Option Strict On
Option Explicit On

Imports System
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace JalmeriaWebService
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Public Delegate Sub PatternsCompletedEventHandler(ByVal sender As Object, ByVal e As PatternsCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Public Delegate Sub PatternCategoriesCompletedEventHandler(ByVal sender As Object, ByVal e As PatternCategoriesCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Public Delegate Sub GetPatternBRADATIXFileCompletedEventHandler(ByVal sender As Object, ByVal e As GetPatternBRADATIXFileCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Public Delegate Sub GetPatternDetailsCompletedEventHandler(ByVal sender As Object, ByVal e As GetPatternDetailsCompletedEventArgs)
    
End Namespace
