Imports System.Xml.Serialization

Namespace eu.zensatia.webservice01

    ' The service's data classes, as the proxy reads and writes them (namespace http://tempuri.org/).

    ''' <summary>A case, with its documents when they were asked for.</summary>
    <Serializable(), XmlType([Namespace]:="http://tempuri.org/")>
    Public Class ws_caseobject
        ''' <summary>
        ''' With no XmlElement attributes, XmlSerializer writes and reads each public property as an
        ''' element named exactly like the property. Renaming any property here changes the element
        ''' it matches, and on reading that property then stays Nothing.
        ''' </summary>
        Public Property ws_case_subject As String
        Public Property ws_case_handler As String
        Public Property ws_case_result_text As String
        Public Property ws_case_type As String
        ''' <summary>
        ''' Held as String, so the serializer parses no date here: whatever text the service sends
        ''' arrives as it is, and any conversion is up to the code that reads it.
        ''' </summary>
        Public Property ws_case_start As String
        ''' <summary>
        ''' Each child element of this element becomes one ws_casedocument. When the element is
        ''' absent, the property stays Nothing rather than an empty array, so a reader must test for
        ''' Nothing before taking Length or looping.
        ''' </summary>
        Public Property ws_case_document As ws_casedocument()
    End Class

    ''' <summary>
    ''' One entry of ws_caseobject.ws_case_document. All four fields are strings, so
    ''' ws_casedoc_createdate also arrives as unparsed text.
    ''' </summary>
    <Serializable(), XmlType([Namespace]:="http://tempuri.org/")>
    Public Class ws_casedocument
        Public Property ws_casedoc_docid As String
        Public Property ws_casedoc_createdate As String
        Public Property ws_casedoc_title As String
        Public Property ws_casedoc_class As String
    End Class

    ''' <summary>An existing document; the add-in only checks that the service found it.</summary>
    <Serializable(), XmlType([Namespace]:="http://tempuri.org/")>
    Public Class ws_documentobject
    End Class

    ''' <summary>
    ''' A value and a name, both as text. Nothing here ties them together or checks that either is
    ''' present, and an absent element leaves its property Nothing.
    ''' </summary>
    <Serializable(), XmlType([Namespace]:="http://tempuri.org/")>
    Public Class ws_confidentiality
        Public Property ws_conf_value As String
        Public Property ws_conf_name As String
    End Class

    ''' <summary>
    ''' A key with its value, both text. A list of these comes back as an array through
    ''' ws_systemregistryCompletedEventArgs, and nothing here merges duplicate keys, so each stays a
    ''' separate entry.
    ''' </summary>
    <Serializable(), XmlType([Namespace]:="http://tempuri.org/")>
    Public Class ws_systemregistry
        Public Property ws_systemregistry_keyid As String
        Public Property ws_systemregistry_value As String
    End Class

    ''' <summary>A registration profile: each field row holds the field's contents by number.</summary>
    <Serializable(), XmlType([Namespace]:="http://tempuri.org/")>
    Public Class ws_registrationprofile
        Public Property ws_profile_name As String
        Public Property ws_profile_casetype_code As String
        Public Property ws_profile_registration_address As String
        ''' <summary>
        ''' The three options are Integer. An absent element leaves 0, which can't be told apart
        ''' from a 0 the service sent, and content that is not a whole number makes deserialization
        ''' throw an InvalidOperationException.
        ''' </summary>
        Public Property ws_profile_option01 As Integer
        Public Property ws_profile_option02 As Integer
        Public Property ws_profile_option03 As Integer
        ''' <summary>
        ''' Rows within rows: each ws_regprofile_fieldrow carries its own array of contents, and a
        ''' field is found by its position in that array. For example,
        ''' fieldrows(0).ws_regprofile_field_contents(2).ws_regprofile_field_value is the third
        ''' field of the first row. Reordering or dropping an entry shifts every later field.
        ''' </summary>
        Public Property ws_profile_fieldrows As ws_regprofile_fieldrow()
    End Class

    <Serializable(), XmlType([Namespace]:="http://tempuri.org/")>
    Public Class ws_regprofile_fieldrow
        Public Property ws_regprofile_field_contents As ws_regprofile_field_content()
    End Class

    ''' <summary>
    ''' Wraps a single string so that each field is its own element within the row, in the order
    ''' that gives it its number.
    ''' </summary>
    <Serializable(), XmlType([Namespace]:="http://tempuri.org/")>
    Public Class ws_regprofile_field_content
        Public Property ws_regprofile_field_value As String
    End Class

    ''' <summary>
    ''' Despite the plural name, each instance is one code with its name;
    ''' ws_getcasetypesCompletedEventArgs hands over an array of them.
    ''' </summary>
    <Serializable(), XmlType([Namespace]:="http://tempuri.org/")>
    Public Class ws_casetypes
        Public Property ws_casetype_code As String
        Public Property ws_casetype_name As String
    End Class

    ''' <summary>
    ''' With no members, a deserialized item keeps none of its element's content. From the array
    ''' that ws_textmatchesCompletedEventArgs returns, only the number of items is left.
    ''' </summary>
    <Serializable(), XmlType([Namespace]:="http://tempuri.org/")>
    Public Class ws_textmatches
    End Class

    ''' <summary>
    ''' Mixes text and numbers. ws_metareg_field_fixed, ws_metareg_field_application and
    ''' ws_metareg_field_option01 are parsed as whole numbers and default to 0 when absent, while
    ''' the other five properties stay text.
    ''' </summary>
    <Serializable(), XmlType([Namespace]:="http://tempuri.org/")>
    Public Class ws_metareg_fields_content
        Public Property ws_metareg_field_value As String
        Public Property ws_metareg_field_fixed As Integer
        Public Property ws_metareg_field_default As String
        Public Property ws_metareg_field_fcode As String
        Public Property ws_metareg_field_05 As String
        Public Property ws_metareg_field_application As Integer
        Public Property ws_metareg_field_formula As String
        Public Property ws_metareg_field_option01 As Integer
    End Class

    ''' <summary>
    ''' All eighteen properties are String, unlike ws_metareg_fields_content, so the serializer
    ''' converts none of them. A numeric-looking value such as ws_metareg_element_seq compares as
    ''' text, where "10" sorts before "9".
    ''' </summary>
    <Serializable(), XmlType([Namespace]:="http://tempuri.org/")>
    Public Class ws_metareg_elements_content
        Public Property ws_metareg_element_code As String
        Public Property ws_metareg_element_fixed As String
        Public Property ws_metareg_element_label As String
        Public Property ws_metareg_element_default As String
        Public Property ws_metareg_element_option01 As String
        Public Property ws_metareg_element_seq As String
        Public Property ws_metareg_element_application As String
        Public Property ws_metareg_element_required As String
        Public Property ws_metareg_element_value_code As String
        Public Property ws_metareg_element_classindex As String
        Public Property ws_metareg_element_manager As String
        Public Property ws_metareg_element_datatype As String
        Public Property ws_metareg_element_datelength1 As String
        Public Property ws_metareg_element_datalength2 As String
        Public Property ws_metareg_element_class As String
        Public Property ws_metareg_element_name As String
        Public Property ws_metareg_element_formula As String
        Public Property ws_metareg_element_value_string As String
    End Class

    ''' <summary>
    ''' Twelve text properties. The serializer only escapes and unescapes XML special characters in
    ''' each, so a value may hold any text, but nothing is converted to another type.
    ''' </summary>
    <Serializable(), XmlType([Namespace]:="http://tempuri.org/")>
    Public Class ws_metareg_documents_content
        Public Property ws_metareg_document_filename As String
        Public Property ws_metareg_document_memo As String
        Public Property ws_metareg_document_conf As String
        Public Property ws_metareg_document_type As String
        Public Property ws_metareg_document_subject As String
        Public Property ws_metareg_document_content As String
        Public Property ws_metareg_document_ref As String
        Public Property ws_metareg_document_dsp As String
        Public Property ws_metareg_document_init As String
        Public Property ws_metareg_document_class As String
        Public Property ws_metareg_document_docdate As String
        Public Property ws_metareg_document_free As String
    End Class

    ''' <summary>
    ''' Like ws_textmatches, it has no members, so only the element's presence survives
    ''' deserialization.
    ''' </summary>
    <Serializable(), XmlType([Namespace]:="http://tempuri.org/")>
    Public Class ws_metareg_docclasses
    End Class

    ''' <summary>The result of an asynchronous call, as each operation's completed event hands it on.</summary>
    Public Class ws_completedeventargs(Of T)
        Inherits System.ComponentModel.AsyncCompletedEventArgs

        ''' <summary>
        ''' The operation's return values as the proxy hands them over; Result reads only the first.
        ''' </summary>
        Private ReadOnly results() As Object

        ''' <summary>
        ''' Friend, so only code in this assembly builds these. The exception and the cancelled flag
        ''' go to the base class, which Result consults before it touches results.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub

        Public ReadOnly Property Result() As T
            Get
                ' Throws before any result is read: a TargetInvocationException wrapping the
                ' exception that was passed in, when there was one, or otherwise an
                ' InvalidOperationException when the call was cancelled. A handler that must not
                ' throw should check Error and Cancelled first.
                Me.RaiseExceptionIfNecessary()
                ' Element 0 is cast to T. A Nothing there gives Nothing for a reference type, and
                ' an empty results array throws IndexOutOfRangeException. In
                ' ws_getcasedetailsCompletedEventArgs, for example, T is ws_caseobject, so Result
                ' hands back the case itself.
                Return CType(Me.results(0), T)
            End Get
        End Property
    End Class

    ''' <summary>
    ''' Each operation comes as a delegate plus an args class that fixes T. The args classes add
    ''' only a Friend constructor, which passes everything on to ws_completedeventargs.
    ''' </summary>
    Public Delegate Sub ws_updatesessionCompletedEventHandler(ByVal sender As Object, ByVal e As ws_updatesessionCompletedEventArgs)

    Public Class ws_updatesessionCompletedEventArgs
        Inherits ws_completedeventargs(Of String)

        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(results, exception, cancelled, userState)
        End Sub
    End Class

    Public Delegate Sub ws_textmatchesCompletedEventHandler(ByVal sender As Object, ByVal e As ws_textmatchesCompletedEventArgs)

    Public Class ws_textmatchesCompletedEventArgs
        Inherits ws_completedeventargs(Of ws_textmatches())

        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(results, exception, cancelled, userState)
        End Sub
    End Class

    Public Delegate Sub ws_makemetaregistrationCompletedEventHandler(ByVal sender As Object, ByVal e As ws_makemetaregistrationCompletedEventArgs)

    Public Class ws_makemetaregistrationCompletedEventArgs
        Inherits ws_completedeventargs(Of String)

        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(results, exception, cancelled, userState)
        End Sub
    End Class

    ''' <summary>
    ''' ws_test and ws_setuser fix T as Object, so the caller must cast Result to whatever the proxy
    ''' placed in results(0).
    ''' </summary>
    Public Delegate Sub ws_testCompletedEventHandler(ByVal sender As Object, ByVal e As ws_testCompletedEventArgs)

    Public Class ws_testCompletedEventArgs
        Inherits ws_completedeventargs(Of Object)

        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(results, exception, cancelled, userState)
        End Sub
    End Class

    Public Delegate Sub ws_setuserCompletedEventHandler(ByVal sender As Object, ByVal e As ws_setuserCompletedEventArgs)

    Public Class ws_setuserCompletedEventArgs
        Inherits ws_completedeventargs(Of Object)

        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(results, exception, cancelled, userState)
        End Sub
    End Class

    ''' <summary>
    ''' Result here is an array of ws_casetypes; a Nothing in results(0) gives Nothing, not an empty
    ''' array.
    ''' </summary>
    Public Delegate Sub ws_getcasetypesCompletedEventHandler(ByVal sender As Object, ByVal e As ws_getcasetypesCompletedEventArgs)

    Public Class ws_getcasetypesCompletedEventArgs
        Inherits ws_completedeventargs(Of ws_casetypes())

        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(results, exception, cancelled, userState)
        End Sub
    End Class

    Public Delegate Sub ws_dsptranslationCompletedEventHandler(ByVal sender As Object, ByVal e As ws_dsptranslationCompletedEventArgs)

    Public Class ws_dsptranslationCompletedEventArgs
        Inherits ws_completedeventargs(Of String)

        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(results, exception, cancelled, userState)
        End Sub
    End Class

    Public Delegate Sub ws_getcasedetailsCompletedEventHandler(ByVal sender As Object, ByVal e As ws_getcasedetailsCompletedEventArgs)

    Public Class ws_getcasedetailsCompletedEventArgs
        Inherits ws_completedeventargs(Of ws_caseobject)

        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(results, exception, cancelled, userState)
        End Sub
    End Class

    ''' <summary>
    ''' Result is a ws_documentobject, which has no members, so a handler can only test it against
    ''' Nothing.
    ''' </summary>
    Public Delegate Sub ws_getdocdetailsCompletedEventHandler(ByVal sender As Object, ByVal e As ws_getdocdetailsCompletedEventArgs)

    Public Class ws_getdocdetailsCompletedEventArgs
        Inherits ws_completedeventargs(Of ws_documentobject)

        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(results, exception, cancelled, userState)
        End Sub
    End Class

    Public Delegate Sub ws_getconfidentialitiesCompletedEventHandler(ByVal sender As Object, ByVal e As ws_getconfidentialitiesCompletedEventArgs)

    Public Class ws_getconfidentialitiesCompletedEventArgs
        Inherits ws_completedeventargs(Of ws_confidentiality())

        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(results, exception, cancelled, userState)
        End Sub
    End Class

    Public Delegate Sub ws_systemregistryCompletedEventHandler(ByVal sender As Object, ByVal e As ws_systemregistryCompletedEventArgs)

    Public Class ws_systemregistryCompletedEventArgs
        Inherits ws_completedeventargs(Of ws_systemregistry())

        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(results, exception, cancelled, userState)
        End Sub
    End Class

    Public Delegate Sub ws_getregistrationprofileCompletedEventHandler(ByVal sender As Object, ByVal e As ws_getregistrationprofileCompletedEventArgs)

    ''' <summary>
    ''' Result is a single profile, with its field rows nested as ws_registrationprofile describes.
    ''' </summary>
    Public Class ws_getregistrationprofileCompletedEventArgs
        Inherits ws_completedeventargs(Of ws_registrationprofile)

        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(results, exception, cancelled, userState)
        End Sub
    End Class

End Namespace
