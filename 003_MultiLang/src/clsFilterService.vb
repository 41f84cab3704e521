' Wraps the designer's existing ITypeDescriptorFilterService. The constructor swaps this object
' into the service container in place of the previous filter, and Dispose puts the previous filter
' back. Attribute and event filtering are passed straight to the previous filter. Property
' filtering runs the previous filter first, then marks every localizable string property as not
' localizable unless "SiteName.PropertyName" appears in the selected list. While it is installed,
' only the chosen properties remain localizable, and an optional output pane logs each component
' that is filtered.
Option Strict On
Public Class clsFilterService
    Implements System.ComponentModel.Design.ITypeDescriptorFilterService, IDisposable
    ''' <summary>
    ''' Every filter call is delegated to this object first. It stays Nothing when the container had
    ''' no filter service, and in that case this object is never installed.
    ''' </summary>
    Private mPreviousFilter As System.ComponentModel.Design.ITypeDescriptorFilterService
    Private mServiceContainer As System.ComponentModel.Design.IServiceContainer
    ''' <summary>
    ''' Holds the caller's array, not a copy, so later changes to its contents by the caller change
    ''' which properties are kept. Entries are matched exactly, including case.
    ''' </summary>
    Private mSelectedProps As String()
    Private mOutputPane As EnvDTE.OutputWindowPane

    Public Sub New(ByVal ServiceContainer As System.ComponentModel.Design.IServiceContainer, ByRef SelectedProps As String())
        'Get old filter
        mServiceContainer = ServiceContainer
        mSelectedProps = SelectedProps

        ' With no existing filter service, nothing is swapped in and Dispose later does nothing.
        mPreviousFilter = CType(ServiceContainer.GetService(GetType(System.ComponentModel.Design.ITypeDescriptorFilterService)), System.ComponentModel.Design.ITypeDescriptorFilterService)
        If Not mPreviousFilter Is Nothing Then
            ' The old service is removed first so that the container holds only one service of
            ' this type at a time, and designer lookups reach this object.
            mServiceContainer.RemoveService(GetType(System.ComponentModel.Design.ITypeDescriptorFilterService))
            mServiceContainer.AddService(GetType(System.ComponentModel.Design.ITypeDescriptorFilterService), Me)
        End If
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        ' Restores the previous filter only when this object was actually installed, then drops
        ' all references; no filter call may be made on this object after Dispose.
        If Not mPreviousFilter Is Nothing Then
            mServiceContainer.RemoveService(GetType(System.ComponentModel.Design.ITypeDescriptorFilterService))
            mServiceContainer.AddService(GetType(System.ComponentModel.Design.ITypeDescriptorFilterService), mPreviousFilter)

            mSelectedProps = Nothing
            mPreviousFilter = Nothing
            mOutputPane = Nothing
            mServiceContainer = Nothing
        End If
    End Sub

    Public Function FilterAttributes(ByVal component As System.ComponentModel.IComponent, ByVal attributes As System.Collections.IDictionary) As Boolean Implements System.ComponentModel.Design.ITypeDescriptorFilterService.FilterAttributes
        Dim bRes As Boolean
        ' Passes the call through unchanged.
        bRes = mPreviousFilter.FilterAttributes(component, attributes)
        Return bRes
    End Function

    Public Function FilterEvents(ByVal component As System.ComponentModel.IComponent, ByVal events As System.Collections.IDictionary) As Boolean Implements System.ComponentModel.Design.ITypeDescriptorFilterService.FilterEvents
        Dim bRes As Boolean
        ' Passes the call through unchanged.
        bRes = mPreviousFilter.FilterEvents(component, events)
        Return bRes
    End Function

    Public Function FilterProperties(ByVal component As System.ComponentModel.IComponent, ByVal properties As System.Collections.IDictionary) As Boolean Implements System.ComponentModel.Design.ITypeDescriptorFilterService.FilterProperties


        ' The previous filter runs first, and its result is returned unchanged; by the service's
        ' contract, that result says whether the filtered results may be cached.
        Dim bRes As Boolean = mPreviousFilter.FilterProperties(component, properties)
        Dim sPropName As String
        Dim oAttrs(0) As System.Attribute
        Dim oPropDesc As System.ComponentModel.PropertyDescriptor
        Dim sCompSpecName As String
        Dim oKeys() As String

        ' Used as the only attribute in CreateProperty, so the replacement descriptor carries
        ' Localizable(No), which overrides the original Localizable(Yes).
        oAttrs(0) = System.ComponentModel.LocalizableAttribute.No

        If Not mOutputPane Is Nothing Then
            ' Logging needs component.Site, so components passed here are expected to be sited.
            mOutputPane.OutputString("FilterProperties for " & component.Site.Name & vbCrLf)
        End If

        ' The keys are copied out before the loop because entries are replaced inside it, and
        ' changing a dictionary while enumerating its Keys would break the enumeration. An empty
        ' dictionary gives ReDim oKeys(-1), a zero-length array, and the loop does not run.
        ReDim oKeys(properties.Keys.Count - 1)
        properties.Keys.CopyTo(oKeys, 0)
        For Each sPropName In oKeys
            oPropDesc = CType(properties.Item(sPropName), System.ComponentModel.PropertyDescriptor)

            ' For site "Button1" and property "Text", this gives "Button1.Text", the form expected
            ' in the selected list.
            sCompSpecName = component.Site.Name & "." & sPropName

            ' Only string properties marked Localizable(Yes) are considered; all others keep their
            ' original descriptor.
            If oPropDesc.PropertyType Is GetType(System.String) AndAlso oPropDesc.Attributes.Contains(System.ComponentModel.LocalizableAttribute.Yes) Then
                ' Selected properties keep their descriptor. With a selected list of
                ' {"Button1.Text"}, Button1.Text stays localizable while Label1.Text is replaced
                ' with a non-localizable copy.
                If Array.IndexOf(mSelectedProps, sCompSpecName) <> -1 Then
                Else
                    ' Builds a copy of the existing descriptor for the same component type with
                    ' Localizable(No) added, and puts it back under the same key.
                    oPropDesc = System.ComponentModel.TypeDescriptor.CreateProperty(oPropDesc.ComponentType, oPropDesc, oAttrs)
                    properties.Item(sPropName) = oPropDesc
                End If
            End If
        Next

        Return bRes
    End Function


    ''' <summary>
    ''' Setting a pane turns on the per-component log line in FilterProperties; leaving it Nothing
    ''' keeps filtering silent.
    ''' </summary>
    Public Property OutputPane() As EnvDTE.OutputWindowPane
        Get
            Return mOutputPane
        End Get
        Set(ByVal Value As EnvDTE.OutputWindowPane)
            mOutputPane = Value
        End Set
    End Property
End Class
