Option Strict On
Option Explicit On

Imports System

Namespace Localization

    Partial Friend Module AppStrings

        Friend ReadOnly Property txtWorstCaseBestCase() As String
            Get
                ' The key string must match the resource entry exactly, because renaming a
                ' property does not rename its key. GetString returns Nothing when neither a
                ' specific culture nor the neutral resources hold the key, so callers get Nothing
                ' instead of an exception.
                Return ResourceManager.GetString("txtWorstCaseBestCase", resourceCulture)
            End Get
        End Property

        ''' <summary>
        ''' An entry stored under this name whose value is not a string makes GetString throw
        ''' InvalidOperationException; only a missing key gives Nothing.
        ''' </summary>
        Friend ReadOnly Property txtXBar() As String
            Get
                Return ResourceManager.GetString("txtXBar", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property txtXML() As String
            Get
                Return ResourceManager.GetString("txtXML", resourceCulture)
            End Get
        End Property

        ''' <summary>
        ''' GetString matches the key case-sensitively unless IgnoreCase is set on the manager, so
        ''' "txtXOffset" and "txtxoffset" would be two different entries.
        ''' </summary>
        Friend ReadOnly Property txtXOffset() As String
            Get
                Return ResourceManager.GetString("txtXOffset", resourceCulture)
            End Get
        End Property

        ''' <summary>
        ''' When resourceCulture is Nothing, GetString uses the calling thread's CurrentUICulture,
        ''' so two threads with different UI cultures can get different text from this same
        ''' property.
        ''' </summary>
        Friend ReadOnly Property txtXPosition() As String
            Get
                Return ResourceManager.GetString("txtXPosition", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property txtYard() As String
            Get
                Return ResourceManager.GetString("txtYard", resourceCulture)
            End Get
        End Property

        ''' <summary>
        ''' Lookup walks from the requested culture to its parents and takes the first set that
        ''' holds the key. A request for fr-CA tries fr-CA, then fr, then the neutral resources.
        ''' </summary>
        Friend ReadOnly Property txtYes() As String
            Get
                Return ResourceManager.GetString("txtYes", resourceCulture)
            End Get
        End Property

        ''' <summary>
        ''' txtXOffset and txtYOffset are separate keys. An entry present for one says nothing about
        ''' the other, and each resolves through its own fallback.
        ''' </summary>
        Friend ReadOnly Property txtYOffset() As String
            Get
                Return ResourceManager.GetString("txtYOffset", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property txtYPosition() As String
            Get
                Return ResourceManager.GetString("txtYPosition", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property txtZone() As String
            Get
                Return ResourceManager.GetString("txtZone", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property txtZoom() As String
            Get
                Return ResourceManager.GetString("txtZoom", resourceCulture)
            End Get
        End Property

        ''' <summary>
        ''' The key is compared as plain text, digits included, so the entry name in the resource
        ''' file must carry the same digits to be found.
        ''' </summary>
        Friend ReadOnly Property txtZoom100() As String
            Get
                Return ResourceManager.GetString("txtZoom100", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property txtZoomFit() As String
            Get
                Return ResourceManager.GetString("txtZoomFit", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property txtZoomHeight() As String
            Get
                Return ResourceManager.GetString("txtZoomHeight", resourceCulture)
            End Get
        End Property

        ''' <summary>
        ''' txtZoomHint, txtZoomInHint and txtZoomOutHint each have their own key. A translation
        ''' that supplies txtZoomIn but not txtZoomInHint shows the translated label with the hint
        ''' taken from a parent culture or the neutral resources.
        ''' </summary>
        Friend ReadOnly Property txtZoomHint() As String
            Get
                Return ResourceManager.GetString("txtZoomHint", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property txtZoomIn() As String
            Get
                Return ResourceManager.GetString("txtZoomIn", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property txtZoomInHint() As String
            Get
                Return ResourceManager.GetString("txtZoomInHint", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property txtZoomInOut() As String
            Get
                Return ResourceManager.GetString("txtZoomInOut", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property txtZoomOut() As String
            Get
                Return ResourceManager.GetString("txtZoomOut", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property txtZoomOutHint() As String
            Get
                Return ResourceManager.GetString("txtZoomOutHint", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property txtZoomSelection() As String
            Get
                Return ResourceManager.GetString("txtZoomSelection", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property txtZoomToArea() As String
            Get
                ' If no neutral resources can be found at all, GetString throws
                ' MissingManifestResourceException rather than returning Nothing. That case
                ' surfaces on the first read of any of these properties, not only this one.
                Return ResourceManager.GetString("txtZoomToArea", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property txtZoomToAreaHint() As String
            Get
                Return ResourceManager.GetString("txtZoomToAreaHint", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property txtZoomToGridCellTTip() As String
            Get
                Return ResourceManager.GetString("txtZoomToGridCellTTip", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property txtZoomWidth() As String
            Get
                Return ResourceManager.GetString("txtZoomWidth", resourceCulture)
            End Get
        End Property

        ''' <summary>
        ''' Each property reads the resource again on every access. A change to the thread's UI
        ''' culture therefore shows on the next read, but texts already placed on controls keep
        ''' their old language.
        ''' </summary>
        Friend ReadOnly Property unlockBalloons() As String
            Get
                Return ResourceManager.GetString("unlockBalloons", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property wannaAddMissingInspLists() As String
            Get
                ' Because the property is Friend, only code in the same assembly can read it.
                Return ResourceManager.GetString("wannaAddMissingInspLists", resourceCulture)
            End Get
        End Property
    End Module
End Namespace
