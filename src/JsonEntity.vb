' Nested classes made only of public fields, with no methods, describing the shapes of the
' messages exchanged. PrintBillData carries a print request: its PayLoad holds port and layout
' settings plus a list of OrderItem, each built from Items (with ItemOptions), PriceItems, a
' TotalAmount and FooterInfo. The four result classes each carry a fixed type tag, a version
' string computed from the running application when the object is created, and a payload object
' nested one or two levels deep.
Imports System.Collections.Generic

Public Class JsonEntity

    Public Class PrintBillData
        ''' <summary>
        ''' This is the same tag PrintSuccessResult uses, so the request and its success reply share
        ''' one type value.
        ''' </summary>
        Public type As String = "PRINT_RESPONSE"
        Public payload As PayLoad = New PayLoad
    End Class
    Public Class PayLoad
        Public comPort As String
        ''' <summary>
        ''' Port settings and sizes such as baud rate and font scale are held as text, not numbers.
        ''' </summary>
        Public baudRate As String
        Public fontScale As String
        Public maxTextPerLine As String
        Public printerType As String
        Public receiptType As String
        ''' <summary>
        ''' orderItems starts as an empty list, so entries can be added at once; the lists and
        ''' objects inside OrderItem and Items have no initializer and stay Nothing until assigned.
        ''' </summary>
        Public orderItems As List(Of OrderItem) = New List(Of OrderItem)
    End Class

    Public Class OrderItem
        Public abbrOrderId As String
        Public tpt As String
        Public note As String
        Public alcoholNote As String
        Public items As List(Of Items)
        Public priceItems As List(Of PriceItems)
        Public totalAmount As TotalAmount
        Public footerInfo As FooterInfo
        Public csInfo As String
        Public csInfoWithQrCode As String
    End Class

    Public Class Items
        Public name As String
        Public quantity As String
        Public price As String
        Public itemOptions As List(Of ItemOptions)
    End Class

    Public Class ItemOptions
        Public optionName As String
        Public optionPrice As String
        Public optionQuantity As String
    End Class

    Public Class PriceItems
        Public name As String
        Public price As String
    End Class

    Public Class TotalAmount
        ''' <summary>
        ''' TotalAmount reuses PriceItems, so the customer total and the store total each carry
        ''' their own name and price.
        ''' </summary>
        Public customer As PriceItems
        Public store As PriceItems
    End Class

    Public Class FooterInfo
        ''' <summary>
        ''' Footer lines are kept as separate string arrays for the customer side and the store
        ''' side.
        ''' </summary>
        Public customer As String()
        Public store As String()
    End Class

    Public Class PrintSuccessResult
        Public type As String = "PRINT_RESPONSE"
        Public daemonVersion As String = _
            String.Format("{0}.{1:0}.{2:0}.{3:0}", _
                My.Application.Info.Version.Major, _
                My.Application.Info.Version.Minor, _
                My.Application.Info.Version.Build, _
                My.Application.Info.Version.Revision)

        Public payload As Content = New Content
    End Class

    Public Class InfoSuccessResult
        Public type As String = "INFO_RESPONSE"
        Public daemonVersion As String = _
            String.Format("{0}.{1:0}.{2:0}.{3:0}", _
                My.Application.Info.Version.Major, _
                My.Application.Info.Version.Minor, _
                My.Application.Info.Version.Build, _
                My.Application.Info.Version.Revision)

        Public payload As InfoResponse_Payload = New InfoResponse_Payload
    End Class

    Public Class Content
        Public content As Message = New Message
    End Class

    Public Class InfoResponse_Payload
        Public content As InfoResponse_Payload_Content = New InfoResponse_Payload_Content
    End Class

    Public Class InfoResponse_Payload_Content
        ''' <summary>
        ''' comList has no initializer, so it stays Nothing rather than an empty list until it is
        ''' filled.
        ''' </summary>
        Public comList As List(Of String)
    End Class

    Public Class DetectListSuccessResult
        Public type As String = "DETECT_LIST_RESPONSE"
        Public daemonVersion As String = _
            String.Format("{0}.{1:0}.{2:0}.{3:0}", _
                My.Application.Info.Version.Major, _
                My.Application.Info.Version.Minor, _
                My.Application.Info.Version.Build, _
                My.Application.Info.Version.Revision)

        Public payload As DetectListResponse_Payload = New DetectListResponse_Payload
    End Class

    Public Class DetectListResponse_Payload
        Public content As DetectListResponse_Payload_Content = _
            New DetectListResponse_Payload_Content
    End Class

    Public Class DetectListResponse_Payload_Content
        ''' <summary>
        ''' detectList starts empty; each entry pairs a port with a baud rate and an info text.
        ''' </summary>
        Public detectList As List(Of DetectListResponse_Payload_Content_Detect) = _
            New List(Of DetectListResponse_Payload_Content_Detect)
    End Class

    Public Class DetectListResponse_Payload_Content_Detect
        Public com As String
        Public baudRate As String
        Public info As String
    End Class

    Public Class ErrorResult
        Public type As String = "ERROR"
        Public daemonVersion As String = _
            String.Format("{0}.{1:0}.{2:0}.{3:0}", _
                My.Application.Info.Version.Major, _
                My.Application.Info.Version.Minor, _
                My.Application.Info.Version.Build, _
                My.Application.Info.Version.Revision)

        Public payload As CodeMessage = New CodeMessage
    End Class

    Public Class Message
        ''' <summary>
        ''' message defaults to an empty string instead of Nothing; code in CodeMessage has no
        ''' default and stays Nothing unless set.
        ''' </summary>
        Public message As String = String.Empty
    End Class

    Public Class CodeMessage
        Public message As String = String.Empty
        Public code As String
    End Class
End Class
