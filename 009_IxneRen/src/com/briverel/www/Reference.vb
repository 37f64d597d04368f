' Carries the outcome of asynchronous web service calls to the handlers of their completion
' events. Each CompletedEventArgs class is built from an object array of results plus the
' exception, cancelled flag and user state, which go to AsyncCompletedEventArgs. Each property
' reads one fixed slot of that array, but only after RaiseExceptionIfNecessary, so reading any
' result of a failed or cancelled call throws instead of returning data. Each delegate is paired
' with one args class as the handler signature of the matching completion event. The slot layout
' differs between classes, so the array's creator and each class must agree on the order.
Imports System.ComponentModel
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace com.briverel.www

    ''' <summary>
    ''' The attributes mark the class as tool-generated, make the debugger step over its members,
    ''' and have the designer open it as code rather than as a component surface.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.4084.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class GetDataPBCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs

        ''' <summary>
        ''' Keeps the reference passed to the constructor. The properties read it as slot 0 Result,
        ''' slot 1 sError and slot 2 bNoData, so the array needs at least three entries in that
        ''' order.
        ''' </summary>
        Private results() As Object

        ''' <summary>
        ''' Friend limits creation to this assembly. exception, cancelled and userState go to
        ''' AsyncCompletedEventArgs, which exposes them as Error, Cancelled and UserState. Those
        ''' values decide whether the result properties throw.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub

        Public ReadOnly Property Result() As Byte()
            Get
                ' RaiseExceptionIfNecessary throws a TargetInvocationException wrapping Error when
                ' the call failed, or an InvalidOperationException when it was cancelled. Either
                ' way, no slot is read.
                Me.RaiseExceptionIfNecessary
                ' A Nothing slot casts to Nothing. A slot that holds anything other than a byte
                ' array throws InvalidCastException.
                Return CType(Me.results(0),Byte())
            End Get
        End Property

        Public ReadOnly Property sError() As String
            Get
                ' A Nothing in slot 1 comes back as Nothing, not as an empty string, so callers
                ' that test its length must check for Nothing first.
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(1),String)
            End Get
        End Property

        Public ReadOnly Property bNoData() As Boolean
            Get
                ' CType turns a Nothing slot into False, so a missing flag looks the same as a
                ' reported False. Example: results {data, Nothing, True} gives Result = data,
                ' sError = Nothing and bNoData = True.
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(2),Boolean)
            End Get
        End Property
    End Class

    ''' <summary>
    ''' The handler receives the raising object as sender and the GetDataPBCompletedEventArgs as e.
    ''' Reading e's result properties inside the handler throws if the call failed or was cancelled.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.4084.0")>  _
    Public Delegate Sub GetDataPBCompletedEventHandler(ByVal sender As Object, ByVal e As GetDataPBCompletedEventArgs)

    ''' <summary>
    ''' Uses the same three-slot layout as GetDataPBCompletedEventArgs: a byte array, then a string,
    ''' then a flag.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.4084.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class GetDataPBAdminCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs

        Private results() As Object

        ''' <summary>
        ''' Stores the array without checking its length. A short array fails only later, when a
        ''' property indexes past its end with IndexOutOfRangeException.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub

        Public ReadOnly Property Result() As Byte()
            Get
                ' A handler that does not want an exception here should test e.Error and
                ' e.Cancelled before reading Result.
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),Byte())
            End Get
        End Property

        Public ReadOnly Property sError() As String
            Get
                ' Slot 1 is read as String. A non-string value there throws InvalidCastException
                ' after the error check passes.
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(1),String)
            End Get
        End Property

        Public ReadOnly Property bNoData() As Boolean
            Get
                ' Slot 2 is converted to Boolean. Nothing yields False.
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(2),Boolean)
            End Get
        End Property
    End Class

    ''' <summary>
    ''' Handler signature for the completion event whose payload is
    ''' GetDataPBAdminCompletedEventArgs.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.4084.0")>  _
    Public Delegate Sub GetDataPBAdminCompletedEventHandler(ByVal sender As Object, ByVal e As GetDataPBAdminCompletedEventArgs)

    ''' <summary>
    ''' Uses the same slot order as the two classes above: Result in 0, sError in 1, bNoData in 2.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.4084.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class GetDataPBCommodityCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs

        Private results() As Object

        ''' <summary>
        ''' Completion data is fixed at construction. No member changes results afterwards.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub

        Public ReadOnly Property Result() As Byte()
            Get
                ' Checks for an error or cancellation before reading slot 0, so Result never
                ' returns a partial value from a failed call.
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),Byte())
            End Get
        End Property

        Public ReadOnly Property sError() As String
            Get
                ' sError reads slot 1 only after the same check.
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(1),String)
            End Get
        End Property

        Public ReadOnly Property bNoData() As Boolean
            Get
                ' A Nothing in slot 2 reads as False.
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(2),Boolean)
            End Get
        End Property
    End Class

    ''' <summary>
    ''' Handler signature for the completion event carrying GetDataPBCommodityCompletedEventArgs.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.4084.0")>  _
    Public Delegate Sub GetDataPBCommodityCompletedEventHandler(ByVal sender As Object, ByVal e As GetDataPBCommodityCompletedEventArgs)

    ''' <summary>
    ''' Uses the same three-slot layout. A call that reports no data can still return a byte array
    ''' in slot 0, because the three slots are read independently.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.4084.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class GetMessagesForDateCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs

        Private results() As Object

        ''' <summary>
        ''' As in every class here, the base constructor gets the exception first, then cancelled,
        ''' then userState.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub

        Public ReadOnly Property Result() As Byte()
            Get
                ' Returns whatever byte array sits in slot 0, including Nothing. The class itself
                ' never builds or checks it.
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),Byte())
            End Get
        End Property

        Public ReadOnly Property sError() As String
            Get
                ' Slot 1 holds the string read as sError.
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(1),String)
            End Get
        End Property

        Public ReadOnly Property bNoData() As Boolean
            Get
                ' Slot 2 is the flag. Example: results {Nothing, Nothing, True} gives a Nothing
                ' Result with bNoData = True.
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(2),Boolean)
            End Get
        End Property
    End Class

    ''' <summary>
    ''' Handler signature for the completion event carrying GetMessagesForDateCompletedEventArgs.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.4084.0")>  _
    Public Delegate Sub GetMessagesForDateCompletedEventHandler(ByVal sender As Object, ByVal e As GetMessagesForDateCompletedEventArgs)

    ''' <summary>
    ''' Has only two slots, a byte array and a string, and no flag. An array of two entries is
    ''' enough here, unlike in the three-slot classes.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.4084.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class GetProductNotUsedDataCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs

        Private results() As Object

        ''' <summary>
        ''' userState is returned to the handler unchanged through the base class's UserState.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub

        Public ReadOnly Property Result() As Byte()
            Get
                ' Slot 0 is the byte array. A failed call throws here before it is read.
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),Byte())
            End Get
        End Property

        Public ReadOnly Property sError() As String
            Get
                Me.RaiseExceptionIfNecessary
                ' Slot 1 is the last slot this class reads. Any further entries in the array are
                ' ignored.
                Return CType(Me.results(1),String)
            End Get
        End Property
    End Class

    ''' <summary>
    ''' Handler signature for the completion event carrying GetProductNotUsedDataCompletedEventArgs.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.4084.0")>  _
    Public Delegate Sub GetProductNotUsedDataCompletedEventHandler(ByVal sender As Object, ByVal e As GetProductNotUsedDataCompletedEventArgs)

    ''' <summary>
    ''' Here Result is a Boolean, not a byte array: slot 0 is the flag and slot 1 is the string read
    ''' as sRecoFile.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.4084.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class GetRecoFileCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs

        Private results() As Object

        ''' <summary>
        ''' Stores the array for the two properties below.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub

        Public ReadOnly Property Result() As Boolean
            Get
                Me.RaiseExceptionIfNecessary
                ' A Nothing in slot 0 reads as False, the same as a call that reported failure.
                Return CType(Me.results(0),Boolean)
            End Get
        End Property

        Public ReadOnly Property sRecoFile() As String
            Get
                Me.RaiseExceptionIfNecessary
                ' Slot 1 is read as String, so a Nothing there stays Nothing.
                Return CType(Me.results(1),String)
            End Get
        End Property
    End Class

    ''' <summary>
    ''' Handler signature for the completion event carrying GetRecoFileCompletedEventArgs.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.4084.0")>  _
    Public Delegate Sub GetRecoFileCompletedEventHandler(ByVal sender As Object, ByVal e As GetRecoFileCompletedEventArgs)

    ''' <summary>
    ''' Uses the same two-slot layout as GetRecoFileCompletedEventArgs: a Boolean in slot 0 and a
    ''' string in slot 1, read as sErr.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.4084.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class StoreSuggestionCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs

        Private results() As Object

        ''' <summary>
        ''' Error, Cancelled and UserState come from the base class. Only the results array is held
        ''' here.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub

        Public ReadOnly Property Result() As Boolean
            Get
                Me.RaiseExceptionIfNecessary
                ' Throws on error or cancellation, otherwise converts slot 0 to Boolean, with
                ' Nothing giving False.
                Return CType(Me.results(0),Boolean)
            End Get
        End Property

        Public ReadOnly Property sErr() As String
            Get
                Me.RaiseExceptionIfNecessary
                ' The property is named sErr, not sError as in most other classes, so handlers
                ' written for the other classes must use this name.
                Return CType(Me.results(1),String)
            End Get
        End Property
    End Class

    ''' <summary>
    ''' Handler signature for the completion event carrying StoreSuggestionCompletedEventArgs.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.4084.0")>  _
    Public Delegate Sub StoreSuggestionCompletedEventHandler(ByVal sender As Object, ByVal e As StoreSuggestionCompletedEventArgs)

    ''' <summary>
    ''' The slot order differs from the GetDataPB family: Boolean Result in 0, byte array dsBytes in
    ''' 1, sError in 2. Copying a getter from those classes would read the wrong slot.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.4084.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class SaveDataPBCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs

        Private results() As Object

        ''' <summary>
        ''' The array must have three entries in this class's order.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub

        Public ReadOnly Property Result() As Boolean
            Get
                Me.RaiseExceptionIfNecessary
                ' A Nothing in slot 0 converts to False.
                Return CType(Me.results(0),Boolean)
            End Get
        End Property

        Public ReadOnly Property dsBytes() As Byte()
            Get
                Me.RaiseExceptionIfNecessary
                ' Slot 1 is read as a byte array. Nothing is returned as Nothing.
                Return CType(Me.results(1),Byte())
            End Get
        End Property

        Public ReadOnly Property sError() As String
            Get
                Me.RaiseExceptionIfNecessary
                ' sError is in slot 2 here, not slot 1. Example: results {True, data, Nothing}
                ' gives Result = True, dsBytes = data and sError = Nothing.
                Return CType(Me.results(2),String)
            End Get
        End Property
    End Class

    ''' <summary>
    ''' Handler signature for the completion event carrying SaveDataPBCompletedEventArgs.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.4084.0")>  _
    Public Delegate Sub SaveDataPBCompletedEventHandler(ByVal sender As Object, ByVal e As SaveDataPBCompletedEventArgs)

    ''' <summary>
    ''' Uses the same layout as SaveDataPBCompletedEventArgs: Boolean, byte array, string.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.4084.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class SaveDataPBDebugCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs

        Private results() As Object

        ''' <summary>
        ''' Stores the array that the properties index into.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub

        Public ReadOnly Property Result() As Boolean
            Get
                Me.RaiseExceptionIfNecessary
                ' Reading Result of a cancelled call throws InvalidOperationException.
                Return CType(Me.results(0),Boolean)
            End Get
        End Property

        Public ReadOnly Property dsBytes() As Byte()
            Get
                Me.RaiseExceptionIfNecessary
                ' Slot 1 holds dsBytes.
                Return CType(Me.results(1),Byte())
            End Get
        End Property

        Public ReadOnly Property sError() As String
            Get
                Me.RaiseExceptionIfNecessary
                ' Slot 2 holds sError.
                Return CType(Me.results(2),String)
            End Get
        End Property
    End Class

    ''' <summary>
    ''' Handler signature for the completion event carrying SaveDataPBDebugCompletedEventArgs.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.4084.0")>  _
    Public Delegate Sub SaveDataPBDebugCompletedEventHandler(ByVal sender As Object, ByVal e As SaveDataPBDebugCompletedEventArgs)

    ''' <summary>
    ''' Shares the SaveDataPB slot order: flag, bytes, string.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.4084.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class SaveDataPBCommodityCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs

        Private results() As Object

        ''' <summary>
        ''' Requires an array of at least three entries in that order.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub

        Public ReadOnly Property Result() As Boolean
            Get
                Me.RaiseExceptionIfNecessary
                ' Slot 0 is converted to Boolean.
                Return CType(Me.results(0),Boolean)
            End Get
        End Property

        Public ReadOnly Property dsBytes() As Byte()
            Get
                Me.RaiseExceptionIfNecessary
                ' Slot 1 holds the byte array.
                Return CType(Me.results(1),Byte())
            End Get
        End Property

        Public ReadOnly Property sError() As String
            Get
                Me.RaiseExceptionIfNecessary
                ' Slot 2 holds the string.
                Return CType(Me.results(2),String)
            End Get
        End Property
    End Class

    ''' <summary>
    ''' Handler signature for the completion event carrying SaveDataPBCommodityCompletedEventArgs.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.4084.0")>  _
    Public Delegate Sub SaveDataPBCommodityCompletedEventHandler(ByVal sender As Object, ByVal e As SaveDataPBCommodityCompletedEventArgs)

    ''' <summary>
    ''' Returns to the GetDataPB layout: bytes in 0, sError in 1, bNoData in 2.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.4084.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class GetEventsForDateCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs

        Private results() As Object

        ''' <summary>
        ''' Stores the array for later reads.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub

        Public ReadOnly Property Result() As Byte()
            Get
                Me.RaiseExceptionIfNecessary
                ' Slot 0 is cast to a byte array after the error check.
                Return CType(Me.results(0),Byte())
            End Get
        End Property

        Public ReadOnly Property sError() As String
            Get
                Me.RaiseExceptionIfNecessary
                ' Slot 1 is read as String.
                Return CType(Me.results(1),String)
            End Get
        End Property

        Public ReadOnly Property bNoData() As Boolean
            Get
                Me.RaiseExceptionIfNecessary
                ' Slot 2 converts to Boolean, with Nothing giving False.
                Return CType(Me.results(2),Boolean)
            End Get
        End Property
    End Class

    ''' <summary>
    ''' Handler signature for the completion event carrying GetEventsForDateCompletedEventArgs.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.4084.0")>  _
    Public Delegate Sub GetEventsForDateCompletedEventHandler(ByVal sender As Object, ByVal e As GetEventsForDateCompletedEventArgs)

    ''' <summary>
    ''' Uses the GetDataPB slot order: byte array, string, flag.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.4084.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class GetCorrectionsCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs

        Private results() As Object

        ''' <summary>
        ''' Stores the results array as given.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub

        Public ReadOnly Property Result() As Byte()
            Get
                Me.RaiseExceptionIfNecessary
                ' Slot 0 is read as a byte array.
                Return CType(Me.results(0),Byte())
            End Get
        End Property

        Public ReadOnly Property sError() As String
            Get
                Me.RaiseExceptionIfNecessary
                ' Slot 1 is read as String.
                Return CType(Me.results(1),String)
            End Get
        End Property

        Public ReadOnly Property bNoData() As Boolean
            Get
                Me.RaiseExceptionIfNecessary
                ' Slot 2 is read as the flag.
                Return CType(Me.results(2),Boolean)
            End Get
        End Property
    End Class

    ''' <summary>
    ''' Handler signature for the completion event carrying GetCorrectionsCompletedEventArgs.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.4084.0")>  _
    Public Delegate Sub GetCorrectionsCompletedEventHandler(ByVal sender As Object, ByVal e As GetCorrectionsCompletedEventArgs)

    ''' <summary>
    ''' Has the widest layout here, five slots: Boolean Result, sInformation, bChatEnabled,
    ''' sValidity and sError in slots 0 to 4. An array of four entries fails only when sError is
    ''' read, with IndexOutOfRangeException.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.4084.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class GetUserDetailsCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs

        Private results() As Object

        ''' <summary>
        ''' The array must have five entries in the order above.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub

        Public ReadOnly Property Result() As Boolean
            Get
                Me.RaiseExceptionIfNecessary
                ' A Nothing in slot 0 converts to False.
                Return CType(Me.results(0),Boolean)
            End Get
        End Property

        Public ReadOnly Property sInformation() As String
            Get
                Me.RaiseExceptionIfNecessary
                ' Slot 1 is read as String.
                Return CType(Me.results(1),String)
            End Get
        End Property

        Public ReadOnly Property bChatEnabled() As Boolean
            Get
                Me.RaiseExceptionIfNecessary
                ' A Nothing in slot 2 reads as False, so chat appears disabled when the flag is
                ' missing.
                Return CType(Me.results(2),Boolean)
            End Get
        End Property

        Public ReadOnly Property sValidity() As String
            Get
                Me.RaiseExceptionIfNecessary
                ' Slot 3 is read as String and kept as given. The class does not parse or check
                ' it.
                Return CType(Me.results(3),String)
            End Get
        End Property

        Public ReadOnly Property sError() As String
            Get
                Me.RaiseExceptionIfNecessary
                ' sError is in slot 4 here, the last slot.
                Return CType(Me.results(4),String)
            End Get
        End Property
    End Class

    ''' <summary>
    ''' Handler signature for the completion event carrying GetUserDetailsCompletedEventArgs.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.4084.0")>  _
    Public Delegate Sub GetUserDetailsCompletedEventHandler(ByVal sender As Object, ByVal e As GetUserDetailsCompletedEventArgs)

    ''' <summary>
    ''' The flag and the string trade places compared with the GetDataPB layout: bytes in 0, bNoData
    ''' in 1, sError in 2.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.4084.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class GetCommodityAssistCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs

        Private results() As Object

        ''' <summary>
        ''' The array must follow this class's own slot order.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub

        Public ReadOnly Property Result() As Byte()
            Get
                Me.RaiseExceptionIfNecessary
                ' Slot 0 is read as a byte array.
                Return CType(Me.results(0),Byte())
            End Get
        End Property

        Public ReadOnly Property bNoData() As Boolean
            Get
                Me.RaiseExceptionIfNecessary
                ' bNoData is in slot 1 here, not slot 2.
                Return CType(Me.results(1),Boolean)
            End Get
        End Property

        Public ReadOnly Property sError() As String
            Get
                Me.RaiseExceptionIfNecessary
                ' sError is in slot 2. Example: results {Nothing, True, Nothing} gives bNoData =
                ' True and a Nothing sError.
                Return CType(Me.results(2),String)
            End Get
        End Property
    End Class

    ''' <summary>
    ''' Handler signature for the completion event carrying GetCommodityAssistCompletedEventArgs.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.4084.0")>  _
    Public Delegate Sub GetCommodityAssistCompletedEventHandler(ByVal sender As Object, ByVal e As GetCommodityAssistCompletedEventArgs)

    ''' <summary>
    ''' Back to the GetDataPB order: bytes, sError, bNoData.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.4084.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class GetTrendDeciderCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs

        Private results() As Object

        ''' <summary>
        ''' Stores the array for the properties below.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub

        Public ReadOnly Property Result() As Byte()
            Get
                Me.RaiseExceptionIfNecessary
                ' Slot 0 is read after the error or cancellation check.
                Return CType(Me.results(0),Byte())
            End Get
        End Property

        Public ReadOnly Property sError() As String
            Get
                Me.RaiseExceptionIfNecessary
                ' Slot 1 is read as String.
                Return CType(Me.results(1),String)
            End Get
        End Property

        Public ReadOnly Property bNoData() As Boolean
            Get
                Me.RaiseExceptionIfNecessary
                ' Slot 2 converts to Boolean.
                Return CType(Me.results(2),Boolean)
            End Get
        End Property
    End Class

    ''' <summary>
    ''' Handler signature for the completion event carrying GetTrendDeciderCompletedEventArgs.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.4084.0")>  _
    Public Delegate Sub GetTrendDeciderCompletedEventHandler(ByVal sender As Object, ByVal e As GetTrendDeciderCompletedEventArgs)

    ''' <summary>
    ''' Uses the GetDataPB slot order: byte array, string, flag.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.4084.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class GetIDSPCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs

        Private results() As Object

        ''' <summary>
        ''' Stores the array as given.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub

        Public ReadOnly Property Result() As Byte()
            Get
                Me.RaiseExceptionIfNecessary
                ' Slot 0 is read as a byte array.
                Return CType(Me.results(0),Byte())
            End Get
        End Property

        Public ReadOnly Property sError() As String
            Get
                Me.RaiseExceptionIfNecessary
                ' Slot 1 is read as String.
                Return CType(Me.results(1),String)
            End Get
        End Property

        Public ReadOnly Property bNoData() As Boolean
            Get
                Me.RaiseExceptionIfNecessary
                ' Slot 2 converts to Boolean, with Nothing giving False.
                Return CType(Me.results(2),Boolean)
            End Get
        End Property
    End Class

    ''' <summary>
    ''' Handler signature for the completion event carrying GetIDSPCompletedEventArgs.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.4084.0")>  _
    Public Delegate Sub GetIDSPCompletedEventHandler(ByVal sender As Object, ByVal e As GetIDSPCompletedEventArgs)

End Namespace
