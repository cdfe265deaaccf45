' Declares completion events on the partial SOAP client proxy class LanreVexWebServices, one for
' each ValtaTec home or URL get or set operation. Each event has its own handler delegate type, so
' a subscriber attaches separately to every operation it wants to hear about.
Option Strict Off
Option Explicit On

Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace LanreVex
    
    Partial Public Class LanreVexWebServices
        Inherits System.Web.Services.Protocols.SoapHttpClientProtocol
        
        Public Event SetValtaTecHomeCompleted As SetValtaTecHomeCompletedEventHandler
        
        ''' <summary>
        ''' The Set and Get events for the same URL are distinct, so a handler on this one is not
        ''' called for GetValtaTecAnalyticsURLCompleted.
        ''' </summary>
        Public Event SetValtaTecAnalyticsURLCompleted As SetValtaTecAnalyticsURLCompletedEventHandler
        
        Public Event SetValtaTecAnalyticsViewerURLCompleted As SetValtaTecAnalyticsViewerURLCompletedEventHandler
        
        ''' <summary>
        ''' Three URLs (analytics, analytics viewer and control center) each have a Set event here
        ''' and a matching Get event below.
        ''' </summary>
        Public Event SetValtaTecControlCenterURLCompleted As SetValtaTecControlCenterURLCompletedEventHandler
        
        Public Event GetValtaTecAnalyticsURLCompleted As GetValtaTecAnalyticsURLCompletedEventHandler
        
        Public Event GetValtaTecAnalyticsViewerURLCompleted As GetValtaTecAnalyticsViewerURLCompletedEventHandler
        
        Public Event GetValtaTecControlCenterURLCompleted As GetValtaTecControlCenterURLCompletedEventHandler
        
        ''' <summary>
        ''' This event is separate from GetValtaTecHomesCompleted. A handler attached to one is
        ''' never called for the other.
        ''' </summary>
        Public Event GetValtaTecHomeCompleted As GetValtaTecHomeCompletedEventHandler
        
        Public Event GetValtaTecHomesCompleted As GetValtaTecHomesCompletedEventHandler
        
    End Class
    
End Namespace
