Imports raltadex.Strategies
Imports System.Security.Cryptography
Imports raltadex.Layout
Imports raltadex.HXET.HXET

Namespace Strategies

Friend Interface Checker

    Sub Check()

End Interface

#Region "Compositor Interface"
Friend Interface Compositor


    Sub Compose()

End Interface
#End Region

#Region "Publisher Interface"
''' <summary>
''' A publish strategy, with an optional cancellation and a stop ratio.
''' </summary>
Friend Interface Publisher

    ''' <summary>
    ''' Call this function to execute the publish strategy.
    ''' </summary>
    ''' <remarks>Note that always finishes the calls to the interface
    ''' specially after cancelations.</remarks>
    Sub Publish()

    ''' <summary>
    ''' Cancel tha Publish. 
    ''' </summary>
    ''' <remarks>Publish finishes after a call to the function.</remarks>
    Sub Cancel()

    ''' <summary>
    ''' The producer is passed ByRef, so the implementer can replace the caller's reference.
    ''' </summary>
    Sub SetProducer(ByRef Prod As AxHelixProducerLib.AxHelixProducer)

    ''' <summary>
    ''' Write-only, so callers cannot read back the ratio they set.
    ''' </summary>
    WriteOnly Property StopRatio() As Integer

End Interface

#End Region
End Namespace
