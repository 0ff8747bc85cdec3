' The rest of the CustReg proxy (Reference.vb): the completion delegates and event arguments that its events name,
' in the form wsdl.exe writes them.
Namespace com.valrelix.www

    ''' <summary>
    ''' Each delegate pairs with the matching CompletedEventArgs class below. The handler receives
    ''' the sender and an arguments object whose Result throws if the call failed or was cancelled.
    ''' </summary>
    Public Delegate Sub AccountDetailsCompletedEventHandler(ByVal sender As Object, ByVal e As AccountDetailsCompletedEventArgs)
    Public Delegate Sub EmailCheckCompletedEventHandler(ByVal sender As Object, ByVal e As EmailCheckCompletedEventArgs)
    Public Delegate Sub GetCountryListCompletedEventHandler(ByVal sender As Object, ByVal e As GetCountryListCompletedEventArgs)
    Public Delegate Sub GetStateListCompletedEventHandler(ByVal sender As Object, ByVal e As GetStateListCompletedEventArgs)
    Public Delegate Sub GetSystemDateCompletedEventHandler(ByVal sender As Object, ByVal e As GetSystemDateCompletedEventArgs)
    Public Delegate Sub LoginCompletedEventHandler(ByVal sender As Object, ByVal e As LoginCompletedEventArgs)
    Public Delegate Sub RegisterCompletedEventHandler(ByVal sender As Object, ByVal e As RegisterCompletedEventArgs)

    Partial Public Class EmailCheckCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        ''' <summary>
        ''' Holds the call's return values as untyped objects. Each Result property reads only
        ''' element 0 and casts it to that operation's return type.
        ''' </summary>
        Private results() As Object
        ''' <summary>
        ''' Friend, so only code in this assembly can create these arguments. The exception,
        ''' cancelled flag and userState go to the base class.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        Public ReadOnly Property Result() As Long
            Get
                ' Throws before results(0) is read: a TargetInvocationException wrapping Error
                ' when the call failed, or an InvalidOperationException when it was cancelled.
                Me.RaiseExceptionIfNecessary()
                ' A Nothing element converts to 0 through CType, so a missing number reads as zero
                ' rather than throwing.
                Return CType(Me.results(0), Long)
            End Get
        End Property
    End Class

    Partial Public Class GetCountryListCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        Private results() As Object
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        Public ReadOnly Property Result() As System.Xml.XmlElement
            Get
                Me.RaiseExceptionIfNecessary()
                ' Returns the XML element unchanged, and Nothing passes through as is, so callers
                ' must check it before walking child nodes.
                Return CType(Me.results(0), System.Xml.XmlElement)
            End Get
        End Property
    End Class

    Partial Public Class GetStateListCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        Private results() As Object
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        Public ReadOnly Property Result() As System.Xml.XmlElement
            Get
                Me.RaiseExceptionIfNecessary()
                Return CType(Me.results(0), System.Xml.XmlElement)
            End Get
        End Property
    End Class

    Partial Public Class GetSystemDateCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        Private results() As Object
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        Public ReadOnly Property Result() As String
            Get
                Me.RaiseExceptionIfNecessary()
                ' The date comes back as a plain string, and parsing it into a Date is left to the
                ' caller.
                Return CType(Me.results(0), String)
            End Get
        End Property
    End Class

    Partial Public Class LoginCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        Private results() As Object
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        Public ReadOnly Property Result() As System.Xml.XmlElement
            Get
                Me.RaiseExceptionIfNecessary()
                ' As with the other XmlElement results, this is read after the error check, so a
                ' call that ended in an error surfaces here as an exception rather than as
                ' Nothing.
                Return CType(Me.results(0), System.Xml.XmlElement)
            End Get
        End Property
    End Class

    Partial Public Class RegisterCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        Private results() As Object
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        Public ReadOnly Property Result() As Long
            Get
                Me.RaiseExceptionIfNecessary()
                ' Uses the same Long conversion as EmailCheck: reading Result on a failed call
                ' throws, while a Nothing element converts to 0.
                Return CType(Me.results(0), Long)
            End Get
        End Property
    End Class
End Namespace
