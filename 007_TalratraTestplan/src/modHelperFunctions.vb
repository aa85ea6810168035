Option Explicit On
Option Infer Off

Imports System.IO
Imports System.Net
Imports System.Net.Sockets
Imports System.Security.Cryptography
Imports System.Text
Imports Inventor
''' <summary>
''' Win32 ARP lookup; the last argument goes in as the buffer size in bytes and comes back as the
''' number of bytes written.
''' </summary>
Public Module modHelperFunctions

    ''' <summary>
    '''  Declaraion for accessing the Win-API to get the MAC Address of a network card
    ''' </summary>
    ''' <param name="DestIP">Destination IP</param>
    ''' <param name="SrcIP">Source IP</param>
    ''' <param name="pMacAddr">Mac Address</param>
    ''' <param name="PhyAddrLen">Physical address</param>
    ''' <returns>The MAC Address</returns>
    ''' <remarks>The GetMAC() function uses this method for retrieving the MAC Address</remarks>
    Public Declare Function SendARP Lib "iphlpapi.dll" _
       (DestIP As UInteger, SrcIP As UInteger,
       pMacAddr() As Byte, ByRef PhyAddrLen As Integer) As Integer

    ''' <summary>
    '''  GEt the IP Address for a named ost
    ''' </summary>
    ''' <param name="HostName">The name of the host to connect</param>
    ''' <returns>The IP Adress of the host</returns>
    Private Function GetIP(ByVal HostName As String) As List(Of String)
        GetIP = New List(Of String)
        ' A failed DNS lookup yields an empty list instead of an exception.
        Try
            'Get the correct IP Address for the given computername
            Dim IPEntry As IPHostEntry = Dns.GetHostEntry(HostName)
            ' Only IPv4 addresses are kept, so GetMAC can pass each one to SendARP as a 32-bit
            ' value.
            If Not IPEntry Is Nothing And IPEntry.AddressList.Length > 0 Then
                For Each HostIP As IPAddress In IPEntry.AddressList
                    If HostIP.AddressFamily = AddressFamily.InterNetwork Then
                        GetIP.Add(HostIP.ToString)
                    End If
                Next
            End If
        Catch ex As SocketException
        End Try
    End Function

    ''' <summary>
    '''  Gets the MAC Address of a local network card
    ''' </summary>
    ''' <param name="HostName">Hostname of the localhost</param>
    ''' <returns>List of MAC Addresses</returns>
    ''' <remarks></remarks>
    Friend Function GetMAC(ByVal HostName As String) As List(Of String)
        GetMAC = New List(Of String)

        Dim ProgMacAddr As String
        ' An unresolvable host yields an empty list.
        For Each IP As Object In GetIP(HostName)
            Dim IPAddr As IPAddress = IPAddress.Parse(IP)
            ' VB array bounds are inclusive, so this allocates 7 bytes, enough for a 6-byte MAC.
            Dim ByteArr(6) As Byte
            Dim Buffer As Integer = ByteArr.Length
            ' Buffer is updated to the bytes actually written, which limits the formatting below.
            SendARP(CUInt(IPAddr.Address), 0, ByteArr, Buffer)
            ' Formats as hyphen-separated hex pairs, e.g. 6 bytes give "AA-BB-CC-DD-EE-FF".
            ProgMacAddr = BitConverter.ToString(ByteArr, 0, Buffer)
            GetMAC.Add(Trim(ProgMacAddr))
        Next
    End Function

    '''<summary>
    ''' Gets the MD5 fingeprint for a file, contained via file stream
    '''</summary>
    '''<param name="FileName">Filename to check.</param>
    Public Function MD5FileHash(ByVal FileName As String) As String
        Using MD5CryptoService As New MD5CryptoServiceProvider
            ' FileShare.Read lets other readers keep the file open while it is hashed; 8192 is the
            ' read buffer size.
            Using fs As New FileStream(FileName, FileMode.Open,
                FileAccess.Read, FileShare.Read, 8192)
                MD5CryptoService.ComputeHash(fs)
            End Using
            ' Hash is only filled after ComputeHash; removing the hyphens gives 32 uppercase hex
            ' characters.
            Return Replace(BitConverter.ToString(MD5CryptoService.Hash), "-", "")
        End Using
    End Function


    ''' <summary>
    ''' Angle Conversion Degrees to Radiant
    ''' </summary>
    ''' <param name="AngleInDeg">Angle in Degrees</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function ConvertDegToRad(ByVal AngleInDeg As Double) As Double
        ' Example: 180 degrees gives Math.PI.
        Return 2 * Math.PI * AngleInDeg / 360
    End Function

    ''' <summary>
    ''' Convert Angle From Radiant to Degrees
    ''' </summary>
    ''' <param name="AngleInRad">Angle in radiant</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function ConvertRadToDeg(ByVal AngleInRad As Double) As Double
        ' Example: Math.PI gives 180 degrees.
        Return 360 * AngleInRad / (2 * Math.PI)
    End Function

    ''' <summary>
    ''' Rounds the symbol angle to the closest angle that is matching the one available for selection
    ''' </summary>
    ''' <param name="StartPoint">Start pont of the redline stamp</param>
    ''' <param name="EndPoint">End point of the red-line stamp..</param>
    ''' <returns>An integer, dividable by 5</returns>
    ''' <remarks></remarks>
    Public Function CalculateStampAngle(ByVal StartPoint As Point2d, ByVal EndPoint As Point2d) As Integer
        ' Stays 0 when StartPoint equals EndPoint.
        Dim Result As Integer = 0
        ' Absolute differences, so Atan below always gets a non-negative ratio.
        Dim Delta_X As Double = Math.Max(StartPoint.X - EndPoint.X, EndPoint.X - StartPoint.X)
        Dim Delta_Y As Double = Math.Max(StartPoint.Y - EndPoint.Y, EndPoint.Y - StartPoint.Y)

        ' The four quadrant branches need strict inequalities on both axes, so Delta_X is never
        ' zero in the divisions; axis-aligned and identical points fall through to the later
        ' branches.
        If StartPoint.X < EndPoint.X And StartPoint.Y > EndPoint.Y Then
            'First quarter, positive degrees
            Result = 360 - CInt(ConvertRadToDeg(Math.Atan(Delta_Y / Delta_X)))
        ElseIf StartPoint.X < EndPoint.X And StartPoint.Y < EndPoint.Y Then
            'Second quarter, positive degrees
            Result = CInt(ConvertRadToDeg(Math.Atan(Delta_Y / Delta_X)))
        ElseIf StartPoint.X > EndPoint.X And StartPoint.Y > EndPoint.Y Then
            'Third quarter, positive degrees
            Result = 180 + CInt(ConvertRadToDeg(Math.Atan(Delta_Y / Delta_X)))
        ElseIf StartPoint.X > EndPoint.X And StartPoint.Y < EndPoint.Y Then
            'Fourth quarter, positive angle
            Result = 180 - CInt(ConvertRadToDeg(Math.Atan(Delta_Y / Delta_X)))
        ElseIf Delta_X = 0 And StartPoint.Y > EndPoint.Y Then
            'Negative y
            Result = 270
        ElseIf Delta_X = 0 And StartPoint.Y < EndPoint.Y Then
            'Positive y
            Result = 90
        ElseIf Delta_Y = 0 And StartPoint.X > EndPoint.X Then
            'Negative x
            Result = 180
        ElseIf Delta_Y = 0 And StartPoint.X < EndPoint.X Then
            'Positive x
            Result = 0
        End If

        ' Rounds down to a multiple of 5, e.g. 37 gives 35 and 358 gives 355; CInt above has
        ' already rounded to whole degrees.
        If Result Mod 5 > 0 Then
            Result = Math.Max(Result - (Result Mod 5), 0)
        End If

        Return Result
    End Function

    ''' <summary>
    ''' GetAttributeValueFromObject: Returns the objects attribute value
    ''' </summary>
    ''' <param name="InventorObject">Inventor object</param>
    ''' <param name="AttributeSetName">name of the attributeset</param>
    ''' <param name="AttributeName">attribute name</param>
    ''' <returns>The value of the attribute</returns>
    ''' <remarks>
    ''' </remarks>
    Public Function GetAttributeValueFromObject(ByVal InventorObject As Object,
                                                ByVal AttributeSetName As String,
                                                ByVal AttributeName As String) As Object

        'The standard Inventor "AttributeSets.HasAttributeSet("AttributeSetName")" was not working with different languages
        'because the translated name was returned instead of the english name as expected...
        'Therfore this function was implemented to iterate through all AttributeSets and compare by name

        Dim mAttribute_Set As Inventor.AttributeSet = Nothing
        ' Late-bound access; the object must expose AttributeSets or this throws.
        Dim mAttribute_Sets As Inventor.AttributeSets = InventorObject.AttributeSets
        Dim mAttribute As Inventor.Attribute = Nothing
        Dim mAttributeValue As Object = Nothing

        Dim mFound As Boolean = False
        ' Name comparison ignores case.
        For Each mAttribute_Set In mAttribute_Sets
            If String.Equals(mAttribute_Set.Name, AttributeSetName, StringComparison.OrdinalIgnoreCase) Then
                mFound = True
                Exit For
            End If
        Next
        ' After a loop without Exit For the loop variable still holds the last set, so it has to
        ' be cleared here.
        If mFound = False Then
            mAttribute_Set = Nothing
        End If

        ' NameIsUsed is checked first so Item is only called for an existing attribute.
        If mAttribute_Set IsNot Nothing AndAlso mAttribute_Set.Count > 0 AndAlso mAttribute_Set.NameIsUsed(AttributeName) Then
            Try
                mAttribute = mAttribute_Set.Item(AttributeName)
            Catch ex As Exception
                'Do nothing here
            End Try

            If mAttribute IsNot Nothing Then
                mAttributeValue = mAttribute.Value
            End If
        End If

        ' Returns Nothing when the set or the attribute is missing.
        Return mAttributeValue
    End Function

    ''' <summary>
    ''' Gets the number of decimal places for the passed string
    ''' </summary>
    ''' <param name="StringValue">String from which to get the decimal places</param>
    ''' <returns>Number of decimal places of the passt string</returns>
    ''' <remarks>The method searches for the decimal separator, starting from the end (reversing the string)</remarks>
    Public Function GetDecimalPlaces(ByVal StringValue As String) As Integer
        Dim i As Integer
        ' In the reversed string the separator's index equals the digit count after it, e.g.
        ' "12.345" becomes "543.21", index 3.
        Dim ReversedValue As String = StrReverse(StringValue)
        i = ReversedValue.IndexOf(My.Application.Culture.NumberFormat.NumberDecimalSeparator)
        ' Falls back to comma, then dot, when the culture separator is absent.
        If i < 0 Then
            i = ReversedValue.IndexOf(",")
        End If
        If i < 0 Then
            i = ReversedValue.IndexOf(".")
        End If
        ' A string without any separator gives 0.
        Return Math.Max(i, 0)
    End Function

    ''' <summary>
    ''' Gets the number of decimal places for the passed string
    ''' </summary>
    ''' <param name="StringValue">String from which to get the decimal places</param>
    ''' <param name="DecimalSeparator">Sign used for separating decimal palces</param>
    ''' <returns>Number of decimal places of the passt string</returns>
    ''' <remarks>The method searches for the decimal separator, starting from the end (reversing the string)</remarks>
    Public Function GetDecimalPlaces(ByVal StringValue As String, ByVal DecimalSeparator As String) As Integer
        ' Unlike the other overload, returns -1 when the separator is absent.
        Return StrReverse(StringValue).IndexOf(DecimalSeparator)
    End Function

    ''' <summary>
    ''' Gets the number of decimal places for the parameters value, considering the decimal separator of the operating system
    ''' </summary>
    ''' <param name="Value">Double value of the parameter</param>
    ''' <returns>Number of decimal places</returns>
    ''' <remarks></remarks>
    Public Function GetDecimalPlaces(ByVal Value As Double) As Integer
        ' Formatted with the current culture; exponent notation such as "1E-05" has no separator
        ' and gives 0.
        Return GetDecimalPlaces(Value.ToString())
    End Function

    ''' <summary>
    ''' Gets a value of type double as en-US number 1234.56
    ''' </summary>
    ''' <param name="Value">Number to convert</param>
    ''' <returns></returns>
    ''' <remarks>Has to be used for values before assignment as parameter value, Inventor deleted the decimal separator for double values, if the culture is not english</remarks>
    Public Function ConvertToDouble(ByVal Value As String) As String
        Dim mNumberString As String

        mNumberString = Value

        ' Non-numeric input is returned unchanged.
        If IsNumeric(Value) Then
            ' Only dotted values are reparsed as en-US and written back in the current culture,
            ' e.g. "1234.56" becomes "1234,56" under a comma culture.
            If Value.Contains(".") Then
                Dim mUS_Value As Double
                Double.TryParse(Value, Globalization.NumberStyles.Number, Globalization.CultureInfo.GetCultureInfo("en-US"), mUS_Value)
                mNumberString = CStr(mUS_Value)
            Else
                mNumberString = Value
            End If
        End If

        Return mNumberString
    End Function

    ''' <summary>
    ''' Returns the first run of text outside tags, e.g. "&lt;Tag&gt;H7&lt;/Tag&gt;" gives "H7";
    ''' leading tags are skipped.
    ''' </summary>
    Public Function GetValueWithoutFormatting(ByVal Value As String) As String
        'Returns a value without the prefix glyph e.g. < in case of DIN tolerance-codes
        Dim mStringBuilder As New StringBuilder
        Dim mCurrentChar As String
        Dim mIsInTag As Boolean = False
        Dim mIsValueFound As Boolean = False
        For Each mCurrentChar In Value
            Select Case mCurrentChar
                Case ">"
                    If mIsInTag Then
                        mIsInTag = False
                    Else
                        'STRING like > >
                        'Ignore errors
                    End If
                Case "<"
                    ' Any later tag ends the value, so text after it is dropped.
                    If mIsValueFound Then
                        'STRING like < < or < text
                        'Just return the value
                        Exit For
                    Else
                        mIsInTag = True
                    End If
                Case Else
                    If mIsInTag Then
                        'Do Nothing
                    Else
                        ' Every character outside a tag counts, including spaces.
                        mIsValueFound = True
                        mStringBuilder.Append(mCurrentChar)
                    End If
            End Select
        Next
        Return mStringBuilder.ToString
    End Function

    ''' <summary>
    ''' Returns the text of a formatted note without formatting tags
    ''' </summary>
    ''' <param name="Text"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function GetTextWithoutTags(ByVal Text As String) As String
        ' An unclosed "<" drops all text after it.
        Dim mStringBuilder As New StringBuilder
        Dim mCurrentChar As String
        Dim mIsInTag As Boolean = False
        For Each mCurrentChar In Text
            Select Case mCurrentChar
                Case ">"
                    If mIsInTag Then
                        ' A ">" outside a tag is dropped, not copied.
                        mIsInTag = False
                    Else
                        'STRING like > >
                        'Ignore errors
                    End If
                Case "<"
                    mIsInTag = True
                Case Else
                    If mIsInTag Then
                        'Do Nothing
                    Else
                        mStringBuilder.Append(mCurrentChar)
                    End If
            End Select
        Next
        Return mStringBuilder.ToString
    End Function

    ''' <summary>
    ''' Gets the value of a tag in a formatted note
    ''' </summary>
    ''' <param name="Note">Formatted note</param>
    ''' <param name="Tag">Tag to get</param>
    ''' <returns></returns>
    ''' <remarks>Format is like &lt;MetaData Type="Revision Entry" Changelog="Description: Changed VDA computation" Production="03.07.2014,user" Engineering="03.07.2014,user"&gt;Rev. A&lt;/MetaData&gt;</remarks>
    Public Function GetTagFromFormattedNote(ByVal Note As String,
                                            ByVal Tag As String) As String
        ' Empty PropertyName disables the property filter.
        Return GetTagFromFormattedNote(Note, Tag, "", "")
    End Function

    ''' <summary>
    ''' Gets the value of a tag in a formatted note
    ''' </summary>
    ''' <param name="Note">Formatted note</param>
    ''' <param name="Tag">Tag to get</param>
    ''' <param name="PropertyName">Name of the property to verify</param>
    ''' <param name="PropertyValue">Value of the property to verify</param>
    ''' <returns></returns>
    ''' <remarks>Format is like &lt;MetaData Type="Revision Entry" Changelog="Description: Changed VDA computation" Production="03.07.2014,user" Engineering="03.07.2014,user"&gt;Rev. A&lt;/MetaData&gt;</remarks>
    Public Function GetTagFromFormattedNote(ByVal Note As String,
                                            ByVal Tag As String,
                                            ByVal PropertyName As String,
                                            ByVal PropertyValue As String) As String
        Dim mReturn As String = ""
        Dim mIndex As Integer
        Dim mCurrentChar As String
        Dim mIsInTag As Boolean = False
        Dim mTagFound As Boolean = False

        Dim mStringBuilder As New StringBuilder

        ' Returns the attribute text between the tag name and ">", not the element content, e.g.
        ' "<PageNumber Item='5'/>" with Tag "PageNumber" gives "Item='5'/".
        For mIndex = 0 To Note.Length - 1
            mCurrentChar = Note(mIndex)
            Select Case mCurrentChar
                Case "<"
                    'Begin of some TAG
                    mIsInTag = True
                    mStringBuilder = New StringBuilder
                Case ">"
                    'End of TAG
                    If (mIsInTag And mTagFound) AndAlso (PropertyName = "" OrElse String.Equals(GetValueFromFormattedNote(mStringBuilder.ToString, PropertyName), PropertyValue, StringComparison.OrdinalIgnoreCase)) Then
                        'The tag has the requested value - exit loop end return the found value
                        Exit For
                    Else
                        'Not the correct value - reset return value and search value
                        mIsInTag = False
                        ' The builder is not cleared here; the next "<" starts a fresh one.
                        mTagFound = False
                    End If
                ' A tag name is only recognised when a space follows it, so tags without
                ' attributes never match.
                Case " "
                    'Something like <PageNumber Item="5"/>
                    'Filter of tags with no closing tag and check for the correct TAG
                    If mIsInTag And mStringBuilder.ToString = Tag Then
                        'The tag is found - now we have to find the correct value
                        mTagFound = True
                        mStringBuilder = New StringBuilder
                    Else
                        'The TAG is not found, keep collecting
                        mStringBuilder.Append(mCurrentChar)
                    End If
                Case Else
                    mStringBuilder.Append(mCurrentChar)
            End Select
        Next

        ' Reached with a partial value when the note ends inside the matching tag.
        If (mIsInTag And mTagFound) Then
            mReturn = mStringBuilder.ToString
        End If


        Return mReturn

    End Function

    ''' <summary>
    ''' Gets a value fron the formattedNote, aka everything between Value= and '
    ''' </summary>
    ''' <param name="Note">Formatted note</param>
    ''' <param name="Value">Search value</param>
    ''' <returns>Value found</returns>
    ''' <remarks></remarks>
    Public Function GetValueFromFormattedNote(ByVal Note As String,
                                              ByVal Value As String) As String
        Dim mReturn As String = ""
        Dim mIndex As Integer
        Dim mCurrentChar As String
        Dim mInValueBrackets As Boolean = False
        Dim mValueFound As Boolean = False

        Dim mStringBuilder As New StringBuilder

        ' Example: "Type='Revision Entry' Item='5'" with Value "Item" gives "5".
        For mIndex = 0 To Note.Length - 1
            mCurrentChar = Note(mIndex)
            Select Case mCurrentChar
                ' An "=" inside a quoted value also resets the collected text.
                Case "="
                    'Start of the searchvalue name, reset the return value
                    If mStringBuilder.ToString() = Value Then
                        mValueFound = True
                    End If
                    mStringBuilder = New StringBuilder
                Case "'"
                    'start or end of the return value
                    If Not mInValueBrackets Then
                        'beginning of the return value
                        mInValueBrackets = True
                    Else
                        'End of the return value
                        If (mValueFound = True) Then
                            'if the search value is found, just exit the loop
                            Exit For
                        Else
                            'Search value not found yet, continue
                            mInValueBrackets = False
                            mStringBuilder = New StringBuilder
                        End If
                    End If
                ' Spaces are dropped everywhere, also inside quotes, so 'Rev A' is returned as
                ' "RevA".
                Case " "
                    'Skip spaces

                Case Else
                    mStringBuilder.Append(mCurrentChar)
            End Select
        Next

        ' An unterminated quote after the matching name returns the partial value.
        If (mValueFound = True And mInValueBrackets = True) Then
            mReturn = mStringBuilder.ToString
        End If


        Return mReturn

    End Function

    Public Function GetInventorObjectType(ByVal InventorObject As Object) As Inventor.ObjectTypeEnum
        ' Preset returned when the Type property cannot be read.
        Dim mObjectType As ObjectTypeEnum = CType(151016448, ObjectTypeEnum)
        Dim mObjectTypeObject As Type = InventorObject.GetType

        Try
            ' Reflection reads Type from any COM object without knowing its interface.
            mObjectType = CInt(mObjectTypeObject.InvokeMember("Type", Reflection.BindingFlags.GetProperty, Nothing, InventorObject, Nothing))
        Catch ex As Exception

        End Try

        Return mObjectType
    End Function

    Public Function GetOrdinateDimensionPosition(ByVal OrdinateDimension As OrdinateDimension) As EnumDimensionPosition
        Dim mReturn As EnumDimensionPosition = EnumDimensionPosition.Left
        ' Exact comparison; equal X on both jog points counts as a vertical leader.
        If OrdinateDimension.JogPointOne.X = OrdinateDimension.JogPointTwo.X Then
            'Arrow vertical
            If OrdinateDimension.JogPointOne.Y < OrdinateDimension.JogPointTwo.Y Then
                mReturn = EnumDimensionPosition.Top
            Else
                mReturn = EnumDimensionPosition.Bottom
            End If
        Else
            If OrdinateDimension.JogPointOne.X > OrdinateDimension.JogPointTwo.X Then
                mReturn = EnumDimensionPosition.Left
            Else
                mReturn = EnumDimensionPosition.Right
            End If
        End If
        Return mReturn
    End Function

End Module
