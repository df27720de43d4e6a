' The hidden-call holders: each is the one framework (or program) call that its callers, their
' arguments and results, and the comments beside them show; where that is unclear, the plainest
' call that fits. Arguments are late-bound, as the callers hand them on.
Imports System.IO
Imports System.Net
Imports System.Reflection
Imports System.Reflection.Emit
Imports System.Resources
Imports System.Text
Imports System.Text.RegularExpressions
Imports System.Threading
Imports System.Xml
Imports Microsoft.VisualBasic.ApplicationServices
Imports Microsoft.VisualBasic.CompilerServices

Namespace App2

''' <summary>
''' Helpers for holders that need more than a plain late-bound call. One reaches non-public
''' application-framework properties by reflection, and the other makes a non-virtual base call.
''' </summary>
Friend Module HolderHelpers
    ''' <summary>Gets or sets an application-framework property that is not public.</summary>
    Friend Function AppMember(app As Object, name As String, ParamArray value As Object()) As Object
        ' The lookup is on WindowsFormsApplicationBase itself with NonPublic included, so
        ' protected properties such as ShutdownStyle, MainForm and IsSingleInstance are found even
        ' when app is a derived class. A name matching no property leaves p as Nothing, and the
        ' next step then throws NullReferenceException.
        Dim p = GetType(WindowsFormsApplicationBase).GetProperty(name, BindingFlags.Public Or BindingFlags.NonPublic Or BindingFlags.Instance)
        ' With no value argument the call is a read, and the property's current value is returned.
        ' SingletonHolder70 reads MainForm this way.
        If value.Length = 0 Then Return p.GetValue(app)
        ' Only the first extra argument is used and any further ones are ignored. A write always
        ' returns Nothing.
        p.SetValue(app, value(0))
        Return Nothing
    End Function

    ''' <summary>Calls Control.OnPaint itself (not the override), as MyBase.OnPaint does.</summary>
    Friend Sub BaseOnPaintCall(control As Control, e As PaintEventArgs)
        ' OnPaint is protected on Control, so it is fetched with NonPublic. This MethodInfo is
        ' Control's own declaration, not any override.
        Dim onPaint = GetType(Control).GetMethod("OnPaint", BindingFlags.NonPublic Or BindingFlags.Instance)
        ' Making Control the owner of the dynamic method lets its body call Control's protected
        ' member. The method is static and takes the control and the paint arguments as its two
        ' parameters.
        Dim method As New DynamicMethod("BaseOnPaint", Nothing, New Type() {GetType(Control), GetType(PaintEventArgs)}, GetType(Control))
        Dim il = method.GetILGenerator()
        il.Emit(OpCodes.Ldarg_0)
        il.Emit(OpCodes.Ldarg_1)
        ' OpCodes.Call binds to Control.OnPaint exactly, where Callvirt would dispatch to the
        ' override. Called from inside an override, this does the base painting without recursing
        ' into itself.
        il.Emit(OpCodes.Call, onPaint)
        il.Emit(OpCodes.Ret)
        ' A new dynamic method is emitted on every call. Nothing is passed as the target because
        ' the method is static.
        method.Invoke(Nothing, New Object() {control, e})
    End Sub
End Module

Friend Class Holder009
    Public Shared Sub Invoke(a As Object, b As Object)
        a.StartReadTag(b)
    End Sub
End Class

''' <summary>
''' CDate converts each argument, parsing strings with the current culture. DateTime equality
''' compares ticks only, so equal ticks with different Kind still count as equal.
''' </summary>
Friend Class Holder013
    Public Shared Function Invoke(a As Object, b As Object) As Object
        Return CDate(a) = CDate(b)
    End Function
End Class

''' <summary>
''' MinimumSplashScreenDisplayTime is given in milliseconds.
''' </summary>
Friend Class Holder026
    Public Shared Sub Invoke(a As Object, b As Object)
        a.MinimumSplashScreenDisplayTime = b
    End Sub
End Class

''' <summary>
''' ShutdownStyle is protected on the application base, so it goes through AppMember's reflection
''' rather than a late-bound set.
''' </summary>
Friend Class Holder042
    Public Shared Sub Invoke(a As Object, b As Object)
        AppMember(a, "ShutdownStyle", b)
    End Sub
End Class

Friend Class Holder049
    Public Shared Sub Invoke(a As Object, b As Object)
        a.SendLabelFormat(b)
    End Sub
End Class

''' <summary>
''' a and b are narrowed to Control and PaintEventArgs on the way into BaseOnPaintCall. Arguments of
''' any other types raise InvalidCastException there.
''' </summary>
Friend Class Holder054
    Public Shared Sub BaseOnPaint(a As Object, b As Object)
        BaseOnPaintCall(a, b)
    End Sub
End Class

Friend Class Holder055
    Public Shared Function Invoke() As Object
        ' Application.ExecutablePath includes the executable's file name, not only its folder.
        Return Application.ExecutablePath
    End Function
End Class

Friend Class Holder057
    Public Shared Sub Invoke(a As Object)
        a.StopReadTag()
    End Sub
End Class

Friend Class Holder058
    Public Shared Function Invoke(a As Object, b As Object) As Object
        Return a.Item(b)
    End Function
End Class

Friend Class Holder067
    Public Shared Function Invoke(a As Object, b As Object) As Object
        ' Two strings compare ordinally and case-sensitively. Two Nothing values count as equal,
        ' while Nothing against a string does not.
        Return String.Equals(a, b)
    End Function
End Class

Friend Class Holder069
    Public Shared Function Execute(a As Object) As Object
        ' Convert.ToInt32 rounds a fractional value to the nearest even integer, so 2.5 gives 2
        ' and 3.5 gives 4. Nothing gives 0, and a value outside the Int32 range throws
        ' OverflowException.
        Return Convert.ToInt32(a)
    End Function
End Class

Friend Class Holder070
    Public Shared Sub Invoke(a As Object)
        ' SendRequest closes the request stream through this before asking for the response, which
        ' finishes sending the body.
        a.Close()
    End Sub
End Class

Friend Class Holder074
    Public Shared Function Invoke(a As Object) As Object
        ' Ticks counts 100-nanosecond intervals from DateTime.MinValue. InstanceHolder037 turns
        ' such a count back into a DateTime, but the Kind is not carried over.
        Return CDate(a).Ticks
    End Function
End Class

Friend Class Holder077
    Public Shared Sub Invoke(a As Object, b As Object)
        a.MinimizeBox = b
    End Sub
End Class

Friend Class Holder085
    Public Shared Function Invoke(a As Object, b As Object) As Object
        ' This returns Nothing, not an exception, when the assembly holds no resource of that
        ' name.
        Return a.GetManifestResourceStream(b)
    End Function
End Class

Friend Class Holder094
    Public Shared Function Invoke(a As Object) As Object
        ' Nothing gives False and any non-zero number gives True. A string must read "True" or
        ' "False" in any letter case, or FormatException is thrown.
        Return Convert.ToBoolean(a)
    End Function
End Class

Friend Class Holder104
    Public Shared Function Invoke(a As Object) As Object
        ' "X8" gives exactly eight upper-case hex digits with leading zeros. A hash of 255 becomes
        ' "000000FF", and a negative hash such as -1 becomes "FFFFFFFF".
        Return a.GetHashCode().ToString("X8")
    End Function
End Class

Friend Class Holder109
    Public Shared Function Execute() As Object
        Return String.Empty
    End Function
End Class

Friend Class Holder112
    Public Shared Function GetBrush() As Object
        ' This brush comes from the system's shared set and follows the control-text colour
        ' setting, so callers must not dispose it.
        Return SystemBrushes.ControlText
    End Function
End Class

Friend Class InstanceHolder001
    Public Shared Sub Invoke(a As Object, b As Object)
        ' LoadXml parses the whole string at once and throws XmlException on malformed input.
        ' SendRequest replaces that exception with its own.
        a.LoadXml(b)
    End Sub
End Class

Friend Class InstanceHolder002
    Public Shared Sub Invoke(a As Object, b As Object)
        ' StartPosition only decides where a form appears when it is shown, so it must be set
        ' before the form is first displayed.
        a.StartPosition = b
    End Sub
End Class

Friend Class InstanceHolder0033
    Public Shared Function Execute() As Object
        ' Color.Empty is not equal to transparent black. Assigned to an ambient property such as
        ' ForeColor, it makes the control follow its parent again.
        Return Color.Empty
    End Function
End Class

Friend Class InstanceHolder0062
    Public Shared Sub Execute()
        ' ClearProjectError resets the Visual Basic Err object, and InstanceHolder092's
        ' SetProjectError records an exception in it. Together the two bracket a handled
        ' exception.
        ProjectData.ClearProjectError()
    End Sub
End Class

Friend Class InstanceHolder0063
    Public Shared Function GetGraphics(a As Object) As Object
        ' The Graphics from paint arguments is only valid during that paint event and must not be
        ' kept for later drawing.
        Return a.Graphics
    End Function
End Class

Friend Class InstanceHolder0083
    Public Shared Function Invoke(a As Object) As Exception
        ' The argument becomes the exception's parameter name, not its message.
        Return New ArgumentNullException(a)
    End Function
End Class

Friend Class InstanceHolder0094
    Public Shared Sub Invoke(a As Object, b As Object)
        a.WindowState = b
    End Sub
End Class

Friend Class InstanceHolder010
    Public Shared Function InvokeStatic(a As Object) As Object
        ' OpenText reads the file as UTF-8 and throws FileNotFoundException when the file is
        ' missing.
        Return File.OpenText(a)
    End Function
End Class

Friend Class InstanceHolder011
    Public Shared Function Invoke(a As Object) As Object
        ' An enumerator from InstanceHolder1053 must be advanced with MoveNext before each read of
        ' Current through InstanceHolder0262. MoveNext returns False once the end is passed.
        Return a.MoveNext()
    End Function
End Class

Friend Class InstanceHolder021
    Public Shared Sub Execute(a As Object, b As Object, c As Object)
        Logger.Log(a, b, c)
    End Sub
End Class

Friend Class InstanceHolder0222
    Public Shared Function Invoke(a As Object) As Object
        ' Every three bytes become four characters, and a trailing partial group is padded with
        ' "=". For example, 5 bytes give 8 characters ending in one "=".
        Return Convert.ToBase64String(a)
    End Function
End Class

Friend Class InstanceHolder023
    Public Shared Sub Invoke(a As Object, b As Object)
        a.FormBorderStyle = b
    End Sub
End Class

Friend Class InstanceHolder0242
    Public Shared Function InvokeStatic(a As Object) As Object
        ' CreateText creates the file, or overwrites an existing one, and writes UTF-8.
        Return File.CreateText(a)
    End Function
End Class

Friend Class InstanceHolder0243
    Public Shared Sub Execute(a As Object)
        ' The value is in milliseconds. A value of 0 gives up the rest of the time slice, and -1
        ' waits without end.
        Thread.Sleep(a)
    End Sub
End Class

Friend Class InstanceHolder0253
    Public Shared Sub Invoke(a As Object, b As Object)
        a.Enabled = b
    End Sub
End Class

Friend Class InstanceHolder0262
    Public Shared Function Invoke(a As Object) As Object
        Return a.Current
    End Function
End Class

Friend Class InstanceHolder0263
    Public Shared Sub Invoke(a As Object, b As Object)
        a.Image = b
    End Sub
End Class

Friend Class InstanceHolder027
    Public Shared Sub Invoke(a As Object, b As Object)
        a.Name = b
    End Sub
End Class

Friend Class InstanceHolder0283
    Public Shared Function [Call](a As Object, b As Object) As Object
        ' This returns -1 when the value is absent, and string searches are culture-sensitive. For
        ' example, "abcabc" searched for "c" gives 2.
        Return a.IndexOf(b)
    End Function
End Class

Friend Class InstanceHolder0294
    Public Shared Function Invoke(a As Object, b As Object) As Object
        Return a.GetObject(b)
    End Function
End Class

Friend Class InstanceHolder030
    Public Shared Function Create() As Object
        Return New XmlDocument()
    End Function
End Class

Friend Class InstanceHolder032
    Public Shared Function Invoke(a As Object) As Object
        ' After a successful LoadXml the document always has a root element, so SendRequest can
        ' read its text without a Nothing check.
        Return a.DocumentElement
    End Function
End Class

Friend Class InstanceHolder0322
    Public Shared Function Invoke(a As Object) As Object
        Return a.SerialNumber
    End Function
End Class

Friend Class InstanceHolder0332
    Public Shared Function [Call](a As Object, b As Object, c As Object) As Object
        ' b is the zero-based start and c the length, so "ABCDEF" with 1 and 3 gives "BCD". A
        ' range past the end throws ArgumentOutOfRangeException. The three methods behave the
        ' same.
        Return a.Substring(b, c)
    End Function
    Public Shared Function Invoke(a As Object, b As Object, c As Object) As Object
        Return a.Substring(b, c)
    End Function
    Public Shared Function InvokeInstance(a As Object, b As Object, c As Object) As Object
        Return a.Substring(b, c)
    End Function
End Class

Friend Class InstanceHolder0344
    Public Shared Function Invoke() As Object
        ' DateTime.Now is local time, and its Kind is Local.
        Return DateTime.Now
    End Function
End Class

Friend Class InstanceHolder037
    Public Shared Function Invoke(a As Object) As Object
        ' New DateTime throws ArgumentOutOfRangeException for a negative tick count or one beyond
        ' DateTime.MaxValue.Ticks. The result's Kind is Unspecified.
        Return New DateTime(CLng(a))
    End Function
End Class

Friend Class InstanceHolder0373
    Public Shared Function InvokeInstance(a As Object, b As Object, c As Object) As Object
        ' The search starts at index c but reports positions from the start of the string. For
        ' example, "abcabc" searched for "b" from 2 gives 4.
        Return a.IndexOf(b, c)
    End Function
End Class

Friend Class InstanceHolder041
    Public Shared Function Invoke(a As Object) As Exception
        Return New Exception(a)
    End Function
End Class

Friend Class InstanceHolder042
    Public Shared Function Create(a As Object) As Object
        ' SendRequest casts the result to HttpWebRequest, which only holds for http and https
        ' addresses. Other known schemes return a different type and the cast throws
        ' InvalidCastException, while an unknown scheme throws NotSupportedException here.
        Return WebRequest.Create(a)
    End Function
End Class

Friend Class InstanceHolder043
    Public Shared Function Invoke(a As Object) As Object
        Return a.Clone()
    End Function
End Class

Friend Class InstanceHolder0443
    Public Shared Function Execute(a As Object, b As Object) As Object
        Return a.Item(b)
    End Function
End Class

Friend Class InstanceHolder45
    Public Shared Function Invoke(a As Object, b As Object) As Exception
        ' The second argument becomes InnerException, so the original error stays reachable.
        Return New Exception(a, b)
    End Function
End Class

Friend Class InstanceHolder0452
    Public Shared Function [Call](a As Object) As Object
        ' Visual Basic's Trim returns an empty string for Nothing instead of throwing. Both
        ' methods do the same.
        Return Strings.Trim(a)
    End Function
    Public Shared Function Invoke(a As Object) As Object
        Return Strings.Trim(a)
    End Function
End Class

Friend Class InstanceHolder0464
    Public Shared Function InvokeStatic(a As Object, b As Object) As Object
        ' The given encoding is used unless the stream starts with a byte order mark, which takes
        ' precedence.
        Return New StreamReader(CType(a, Stream), CType(b, Encoding))
    End Function
End Class

Friend Class InstanceHolder47
    Public Shared Function Invoke(a As Object, b As Object) As Object
        ' This is a late-bound instance Equals, so a Nothing value for a raises
        ' NullReferenceException before any comparison.
        Return a.Equals(b)
    End Function
End Class

Friend Class InstanceHolder0502
    Public Shared Sub [Call](a As Object)
        ' Both methods dispose the same way. A Nothing argument raises NullReferenceException
        ' rather than being skipped.
        a.Dispose()
    End Sub
    Public Shared Sub Invoke(a As Object)
        a.Dispose()
    End Sub
End Class

Friend Class InstanceHolder0514
    Public Shared Function [Call](a As Object, b As Object) As Object
        ' StartsWith with a single string argument compares using the current culture. SendRequest
        ' uses it to test whether the reply begins with its error marker.
        Return a.StartsWith(b)
    End Function
    Public Shared Function Invoke(a As Object, b As Object) As Object
        Return a.StartsWith(b)
    End Function
End Class

Friend Class InstanceHolder0532
    Public Shared Function InvokeStatic() As Object
        ' This is False when the process runs without a user interface, such as a Windows service.
        Return Environment.UserInteractive
    End Function
End Class

Friend Class InstanceHolder0534
    Public Shared Function Execute(a As Object, b As Object, c As Object, d As Object, f As Object, g As Object, h As Object, i As Object, j As Object, k As Object, l As Object, m As Object) As Object
        ' The twelve values are concatenated in order, and any Nothing entry adds nothing to the
        ' result.
        Return String.Concat(a, b, c, d, f, g, h, i, j, k, l, m)
    End Function
End Class

Friend Class InstanceHolder0552
    Public Shared Function Invoke(a As Object) As Object
        ' ReadToEnd reads the entire reply into one string, so memory use grows with the reply's
        ' size.
        Return a.ReadToEnd()
    End Function
End Class

Friend Class InstanceHolder56
    Public Shared Function Invoke(a As Object) As Object
        Return a.Count
    End Function
End Class

Friend Class InstanceHolder0563
    Public Shared Function Invoke(a As Object, b As Object, c As Object) As Object
        Return a.BeginInvoke(b, c)
    End Function
End Class

Friend Class InstanceHolder0564
    Public Shared Sub Invoke(a As Object, b As Object)
        ' SendRequest sets the HTTP verb through this. The verb has to be set before the request
        ' stream or the response is requested.
        a.Method = b
    End Sub
End Class

Friend Class InstanceHolder0583
    Public Shared Function Execute(a As Object, b As Object, c As Object) As Object
        ' When c is True, the comparison ignores letter case. The result is -1, 0 or 1, and
        ' Nothing compares equal to an empty string.
        Return Operators.CompareString(a, b, c)
    End Function
End Class

Friend Class InstanceHolder059
    Public Shared Sub Invoke(a As Object, b As Object)
        ' EnableVisualStyles is protected on the application base, so it goes through reflection.
        AppMember(a, "EnableVisualStyles", b)
    End Sub
End Class

Friend Class InstanceHolder0614
    Public Shared Function Invoke(a As Object) As Object
        ' InnerText joins the text of every descendant node with no separator, so a root of
        ' <r><a>1</a><b>2</b></r> gives "12". SendRequest returns this text in place of the raw
        ' XML.
        Return a.InnerText
    End Function
End Class

Friend Class InstanceHolder0644
    Public Shared Function Invoke(a As Object) As Object
        ' This escapes regex metacharacters so the text matches literally. For example, "a.b"
        ' becomes "a\.b".
        Return Regex.Escape(a)
    End Function
End Class

Friend Class InstanceHolder0673
    Public Shared Function Invoke(a As Object) As Object
        ' For HTTP, a reply with an error status code raises WebException here instead of
        ' returning a response.
        Return a.GetResponse()
    End Function
End Class

Friend Class InstanceHolder068
    Public Shared Function Create() As Object
        ' ASCII writes one byte per character and replaces any character above 127 with "?". In
        ' SendRequest, data.Length therefore equals the body's character count.
        Return Encoding.ASCII
    End Function
    Public Shared Function InvokeStatic() As Object
        Return Encoding.ASCII
    End Function
End Class

Friend Class InstanceHolder0684
    Public Shared Function Invoke() As Object
        Return Color.Empty
    End Function
End Class

Friend Class InstanceHolder069
    Public Shared Sub Invoke(a As Object, b As Object)
        ' MainForm is protected on the application base, and SingletonHolder70 reads it back
        ' through the same helper.
        AppMember(a, "MainForm", b)
    End Sub
End Class

Friend Class InstanceHolder0694
    Public Shared Sub Invoke(a As Object)
        ' Refresh invalidates the control and its children and repaints them at once, rather than
        ' waiting for a later paint message.
        a.Refresh()
    End Sub
End Class

Friend Class InstanceHolder0702
    Public Shared Function Invoke(a As Object, b As Object) As Exception
        Return New Exception(a, b)
    End Function
End Class

Friend Class InstanceHolder0703
    Public Shared Sub Invoke(a As Object, b As Object)
        a.MaximizeBox = b
    End Sub
End Class

Friend Class InstanceHolder071
    Public Shared Function Invoke(a As Object, b As Object) As Object
        ' If b is an absolute path, Path.Combine returns b and drops a.
        Return Path.Combine(a, b)
    End Function
End Class

Friend Class InstanceHolder0712
    Public Shared Function [Call](a As Object, b As Object, c As Object, d As Object) As Object
        Return a.GetString(b, c, d)
    End Function
    Public Shared Function Invoke(a As Object, b As Object, c As Object, d As Object) As Object
        Return a.GetString(b, c, d)
    End Function
End Class

Friend Class InstanceHolder072
    Public Shared Function Invoke(a As Object, b As Object) As Object
        Return CDate(a) <> CDate(b)
    End Function
End Class

Friend Class InstanceHolder075
    Public Shared Sub Invoke(a As Object)
        ' This keeps the finalizer from running for an object its Dispose has already cleaned up.
        GC.SuppressFinalize(a)
    End Sub
End Class

Friend Class InstanceHolder076
    Public Shared Function Create(a As Object) As Object
        ' Without an explicit encoding, the reader assumes UTF-8 unless a byte order mark says
        ' otherwise. SendRequest wraps the response stream in it.
        Return New StreamReader(CType(a, Stream))
    End Function
End Class

Friend Class InstanceHolder0764
    Public Shared Function Invoke(a As Object) As Object
        ' CStr of Nothing gives Nothing, whereas InstanceHolder1374's ToString would throw.
        ' Numbers and dates are formatted with the current culture.
        Return CStr(a)
    End Function
End Class

Friend Class InstanceHolder0782
    Public Shared Function Execute(a As Object, b As Object) As Object
        ' The sum throws OverflowException when it falls outside Decimal's range, rather than
        ' wrapping.
        Return Decimal.Add(a, b)
    End Function
End Class

Friend Class InstanceHolder0802
    Public Shared Function Invoke() As Object
        Return Encoding.UTF8
    End Function
    Public Shared Function InvokeStatic() As Object
        Return Encoding.UTF8
    End Function
End Class

Friend Class InstanceHolder81
    Public Shared Function [Call](a As Object, b As Object) As Object
        Return a.GetBytes(b)
    End Function
    Public Shared Function Execute(a As Object, b As Object) As Object
        Return a.GetBytes(b)
    End Function
    Public Shared Function Invoke(a As Object, b As Object) As Object
        ' All three methods encode b with the Encoding passed as a. SendRequest passes ASCII and
        ' the joined request body.
        Return a.GetBytes(b)
    End Function
End Class

Friend Class InstanceHolder082
    Public Shared Sub Invoke(a As Object, b As Object)
        a.Add(b)
    End Sub
End Class

Friend Class InstanceHolder82
    Public Shared Sub Execute(a As Object, b As Object, c As Object)
        Logger.Write(a, b, c)
    End Sub
End Class

Friend Class InstanceHolder0883
    Public Shared Sub Invoke(a As Object, b As Object)
        a.SerialNumber = b
    End Sub
End Class

Friend Class InstanceHolder0892
    Public Shared Function InvokeStatic() As Object
        Return Environment.ProcessorCount
    End Function
End Class

Friend Class InstanceHolder09
    Public Shared Sub Execute(a As Object)
        ' This throws InvalidCastException unless a implements IDisposable, and
        ' NullReferenceException when a is Nothing.
        DirectCast(a, IDisposable).Dispose()
    End Sub
End Class

Friend Class InstanceHolder090
    Public Shared Function Invoke(a As Object) As Object
        ' Invalid Base64 text throws FormatException, such as a length that is not a multiple of
        ' four once whitespace is ignored. Eight characters decode to at most 6 bytes.
        Return Convert.FromBase64String(a)
    End Function
End Class

Friend Class InstanceHolder90
    Public Shared Function Invoke(a As Object) As Exception
        Return New ArgumentException(a)
    End Function
End Class

Friend Class InstanceHolder0913
    Public Shared Function InvokeInstance(a As Object, b As Object) As Object
        ' The index is zero-based, and an index at or past Length throws IndexOutOfRangeException.
        Return a.Chars(b)
    End Function
End Class

Friend Class InstanceHolder092
    Public Shared Sub Execute(a As Object)
        ProjectData.SetProjectError(a)
    End Sub
End Class

Friend Class InstanceHolder0924
    Public Shared Function Invoke(a As Object) As Object
        Return a.Exception
    End Function
End Class

Friend Class InstanceHolder0952
    Public Shared Sub Invoke(a As Object, b As Object)
        a.SplashScreen = b
    End Sub
End Class

Friend Class InstanceHolder0953
    Public Shared Function [Call](a As Object, b As Object, c As Object) As Object
        ' When c is True the key is opened for writing. A key that does not exist gives Nothing
        ' rather than an exception.
        Return a.OpenSubKey(b, c)
    End Function
End Class

Friend Class InstanceHolder0983
    Public Shared Sub Invoke(a As Object)
        a.ReleaseAllResources()
    End Sub
End Class

Friend Class InstanceHolder099
    Public Shared Function Invoke(a As Object, b As Object, c As Object) As Object
        Return String.Concat(a, b, c)
    End Function
End Class

Friend Class InstanceHolder0994
    Public Shared Function Invoke(a As Object, b As Object) As Object
        Return String.Concat(a, b)
    End Function
    Public Shared Function InvokeStatic(a As Object, b As Object) As Object
        Return String.Concat(a, b)
    End Function
End Class

Friend Class InstanceHolder100
    Public Shared Function [Call](a As Object, b As Object, c As Object) As Object
        ' Replace changes every occurrence, not only the first.
        Return a.Replace(b, c)
    End Function
    Public Shared Function Invoke(a As Object, b As Object, c As Object) As Object
        Return a.Replace(b, c)
    End Function
End Class

Friend Class InstanceHolder1004
    Public Shared Function Create(a As Object) As Exception
        ' SendRequest raises this for a missing or empty base address, and IsEnabled4's setter
        ' raises it for use before initialisation. All four methods build the same exception.
        Return New InvalidOperationException(a)
    End Function
    Public Shared Function CreateException(a As Object) As Exception
        Return New InvalidOperationException(a)
    End Function
    Public Shared Function Invoke(a As Object) As Exception
        Return New InvalidOperationException(a)
    End Function
    Public Shared Function InvokeStatic(a As Object) As Exception
        Return New InvalidOperationException(a)
    End Function
End Class

Friend Class InstanceHolder1023
    Public Shared Sub Invoke(a As Object, b As Object)
        ' IsSingleInstance is protected on the application base and is read when the application
        ' starts running.
        AppMember(a, "IsSingleInstance", b)
    End Sub
End Class

Friend Class InstanceHolder1034
    Public Shared Function Invoke(a As Object) As Object
        Return a.GetResponseStream()
    End Function
End Class

Friend Class InstanceHolder1044
    Public Shared Function Execute(a As Object) As Object
        ' Nothing gives 0, and strings are parsed with the current culture. Under a culture using
        ' "," for thousands, "1,5" gives 15.
        Return Convert.ToDouble(a)
    End Function
End Class

Friend Class InstanceHolder1045
    Public Shared Sub Invoke(a As Object, b As Object)
        a.LoadDisplayList(b)
    End Sub
End Class

Friend Class InstanceHolder1053
    Public Shared Function Invoke(a As Object) As Object
        Return a.GetEnumerator()
    End Function
End Class

Friend Class InstanceHolder1055
    Public Shared Function Execute(a As Object) As Object
        ' This is True for both Nothing and a zero-length string.
        Return String.IsNullOrEmpty(a)
    End Function
End Class

Friend Class InstanceHolder107
    Public Shared Sub Invoke(a As Object, b As Object)
        a.ContentType = b
    End Sub
End Class

Friend Class InstanceHolder1073
    Public Shared Sub CopyTo(a As Object, b As Object, c As Object)
        ' Copies a into array b from index c onward, so b must have room for all of a from that
        ' index.
        a.CopyTo(b, c)
    End Sub
End Class

Friend Class InstanceHolder1094
    Public Shared Sub Invoke(a As Object, b As Object, c As Object, d As Object, f As Object)
        ' The arguments are source, source index, destination, destination index and count.
        ' Overlapping ranges within one array are copied correctly.
        Array.Copy(a, b, c, d, f)
    End Sub
End Class

Friend Class InstanceHolder111
    Public Shared Function Invoke(a As Object) As Object
        Return a.Controls
    End Function
End Class

Friend Class InstanceHolder1122
    Public Shared Function Invoke() As Object
        Return Color.Empty
    End Function
End Class

Friend Class InstanceHolder1144
    Public Shared Function Invoke(a As Object, b As Object) As Object
        Return String.Equals(a, b)
    End Function
    Public Shared Function InvokeStatic(a As Object, b As Object) As Object
        Return String.Equals(a, b)
    End Function
End Class

Friend Class InstanceHolder1145
    Public Shared Sub Invoke(a As Object, b As Object)
        a.AutoScaleMode = b
    End Sub
End Class

Friend Class InstanceHolder1153
    Public Shared Function Execute(a As Object) As Object
        Return CStr(a)
    End Function
End Class

Friend Class InstanceHolder1163
    Public Shared Function InvokeStatic() As Object
        ' This is Nothing when no form of this application is active, for instance while another
        ' program has focus.
        Return Form.ActiveForm
    End Function
End Class

Friend Class InstanceHolder1172
    Public Shared Function Invoke(a As Object) As Object
        ' Right equals Left plus Width, one past the control's last pixel column.
        Return a.Right
    End Function
End Class

Friend Class InstanceHolder1174
    Public Shared Function Invoke(a As Object, b As Object) As Object
        Return a.GetValue(b)
    End Function
End Class

Friend Class InstanceHolder1182
    Public Shared Function InvokeStatic() As Object
        ' The returned Process object is disposable.
        Return Process.GetCurrentProcess()
    End Function
End Class

Friend Class InstanceHolder1193
    Public Shared Sub Invoke(a As Object)
        a.Close()
    End Sub
End Class

Friend Class InstanceHolder1210
    Public Shared Function InvokeStatic(a As Object, b As Object) As Object
        Return New ResourceManager(CStr(a), CType(b, Assembly))
    End Function
End Class

Friend Class InstanceHolder122
    Public Shared Sub DrawString(a As Object, b As Object, c As Object, d As Object, f As Object)
        a.DrawString(b, c, d, f)
    End Sub
End Class

Friend Class InstanceHolder1223
    Public Shared Function Invoke(a As Object) As Object
        ' Parse accepts an optional sign and surrounding whitespace. "2147483648" throws
        ' OverflowException, and "12.0" throws FormatException.
        Return Integer.Parse(a)
    End Function
End Class

Friend Class InstanceHolder1235
    Public Shared Function Invoke(a As Object) As Object
        Return a.Message
    End Function
End Class

Friend Class InstanceHolder125
    Public Shared Function Invoke(a As Object) As Object
        Return a.IsConnected
    End Function
End Class

Friend Class InstanceHolder1262
    Public Shared Sub Invoke(a As Object, b As Object)
        a.ForeColor = b
    End Sub
End Class

Friend Class InstanceHolder1282
    Public Shared Sub Invoke(a As Object, b As Object)
        a.Text = b
    End Sub
End Class

Friend Class InstanceHolder1283
    Public Shared Sub Invoke(a As Object, b As Object)
        a.ContentLength = b
    End Sub
End Class

Friend Class InstanceHolder1303
    Public Shared Function Invoke(a As Object) As Object
        Return Strings.Trim(a)
    End Function
End Class

Friend Class InstanceHolder1305
    Public Shared Sub Invoke(a As Object)
        Array.Reverse(a)
    End Sub
End Class

Friend Class InstanceHolder135
    Public Shared Function Invoke(a As Object, b As Object) As Object
        ' Subtracting two dates gives a TimeSpan. SingletonHolder35's Days keeps only whole days,
        ' while SingletonHolder129's TotalDays keeps the fraction, so 36 hours gives 1 and 1.5.
        Return CDate(a) - CDate(b)
    End Function
End Class

Friend Class InstanceHolder1352
    Public Shared Function Invoke(a As Object) As Object
        Return a.Height
    End Function
End Class

Friend Class InstanceHolder1353
    Public Shared Function Invoke(a As Object) As Object
        Return a.Name
    End Function
End Class

Friend Class InstanceHolder1374
    Public Shared Function Invoke(a As Object) As Object
        Return a.ToString()
    End Function
End Class

Friend Class InstanceHolder1394
    Public Shared Function InvokeStatic(a As Object, b As Object, c As Object, d As Object) As Object
        ' The message box is modal, and the call returns the DialogResult of the button pressed.
        Return MessageBox.Show(a, b, c, d)
    End Function
End Class

Friend Class InstanceHolder1395
    Public Shared Sub Invoke(a As Object, b As Object)
        ' Bit n of the mask allows processor n, so a mask of 3 allows processors 0 and 1.
        a.ProcessorAffinity = b
    End Sub
End Class

Friend Class InstanceHolder140
    Public Shared Function Invoke(a As Object) As Object
        Return a.Name
    End Function
End Class

Friend Class InstanceHolder1422
    Public Shared Function Invoke(a As Object) As Object
        ' File.Exists returns False, rather than throwing, for Nothing, malformed or inaccessible
        ' paths.
        Return File.Exists(a)
    End Function
End Class

Friend Class InstanceHolder182
    Public Shared Function Execute(a As Object, b As Object) As Object
        ' This pairs with SingletonHolder08's indexer writes on a Hashtable made by
        ' SingletonHolder118.
        Return a.ContainsKey(b)
    End Function
End Class

Friend Class InstanceHolder20
    Public Shared Function InvokeStatic() As Object
        Return New Form()
    End Function
End Class

Friend Class InstanceHolder232
    Public Shared Sub Invoke(a As Object, b As Object)
        a.ShowInTaskbar = b
    End Sub
End Class

Friend Class InstanceHolder26
    Public Shared Function Create(a As Object) As Exception
        Return New Exception(a)
    End Function
    Public Shared Function Invoke(a As Object) As Exception
        Return New Exception(a)
    End Function
    Public Shared Function InvokeStatic(a As Object) As Exception
        Return New Exception(a)
    End Function
End Class

Friend Class InstanceHolder33
    Public Shared Function Invoke(a As Object) As Object
        ' CShort accepts -32768 to 32767 and throws OverflowException outside that range. The two
        ' bytes follow the machine's byte order, so 258 gives {2, 1} on a little-endian machine.
        Return BitConverter.GetBytes(CShort(a))
    End Function
End Class

Friend Class InstanceHolder34
    Public Shared Sub Invoke(a As Object, b As Object)
        a.Write(b)
    End Sub
End Class

Friend Class InstanceHolder38
    Public Shared Function InvokeStatic() As Object
        Return Thread.CurrentThread
    End Function
End Class

Friend Class InstanceHolder382
    Public Shared Function Invoke(a As Object, b As Object, c As Object, d As Object, f As Object) As Object
        ' This compares f characters of a starting at index b against c starting at index d,
        ' culture-sensitively. The result is negative, zero or positive.
        Return String.Compare(a, b, c, d, f)
    End Function
End Class

Friend Class InstanceHolder392
    Public Shared Function Invoke(a As Object) As Object
        ' This is True when the caller runs on a different thread from the one that created the
        ' control, and then the control must be reached through Invoke or BeginInvoke.
        Return a.InvokeRequired
    End Function
End Class

Friend Class InstanceHolder0412
    Public Shared Function [Call](a As Object) As Object
        ' SendRequest reads string lengths through these methods. A Nothing argument raises
        ' NullReferenceException, so SendRequest tests for Nothing first.
        Return a.Length
    End Function
    Public Shared Function Execute(a As Object) As Object
        Return a.Length
    End Function
    Public Shared Function Invoke(a As Object) As Object
        Return a.Length
    End Function
    Public Shared Function InvokeInstance(a As Object) As Object
        Return a.Length
    End Function
End Class

Friend Class InstanceHolder86
    Public Shared Function Invoke(a As Object, b As Object) As Object
        Return a.IndexOf(b)
    End Function
    Public Shared Function InvokeInstance(a As Object, b As Object) As Object
        Return a.IndexOf(b)
    End Function
End Class

Friend Class SingletonHolder08
    Public Shared Sub [Call](a As Object, b As Object, c As Object)
        ' On a Hashtable, setting Item adds an absent key and replaces the value of an existing
        ' one. Repeated keys therefore do not throw as Add would.
        a.Item(b) = c
    End Sub
    Public Shared Sub Execute(a As Object, b As Object, c As Object)
        a.Item(b) = c
    End Sub
    Public Shared Sub Invoke(a As Object, b As Object, c As Object)
        a.Item(b) = c
    End Sub
    Public Shared Sub InvokeInstance(a As Object, b As Object, c As Object)
        a.Item(b) = c
    End Sub
End Class

Friend Class SingletonHolder104
    Public Shared Function Invoke() As Object
        Return Environment.MachineName
    End Function
End Class

Friend Class SingletonHolder118
    Public Shared Function Invoke() As Object
        ' A Hashtable accepts any key except Nothing, and reading an absent key returns Nothing.
        Return New Hashtable()
    End Function
End Class

Friend Class SingletonHolder124
    Public Shared Sub [Call](a As Object, b As Object, c As Object)
        ' When c is True, a missing value raises ArgumentException; when it is False, a missing
        ' value is ignored.
        a.DeleteValue(b, c)
    End Sub
End Class

Friend Class SingletonHolder126
    Public Shared Function [Call](a As Object, b As Object) As Object
        ' This returns the text from index b to the end. SendRequest passes the error marker's
        ' length, so a 10-character reply with a 4-character marker yields its last 6 characters.
        Return a.Substring(b)
    End Function
    Public Shared Function Invoke(a As Object, b As Object) As Object
        Return a.Substring(b)
    End Function
    Public Shared Function InvokeInstance(a As Object, b As Object) As Object
        Return a.Substring(b)
    End Function
End Class

Friend Class SingletonHolder129
    Public Shared Function Invoke(a As Object) As Object
        Return a.TotalDays
    End Function
End Class

Friend Class SingletonHolder136
    Public Shared Function Execute() As Object
        Return New Label()
    End Function
End Class

Friend Class SingletonHolder22
    Public Shared Sub Invoke(a As Object, b As Object, c As Object, d As Object)
        ' b is the buffer, c the offset into it and d the byte count. An offset plus count beyond
        ' the buffer's length throws ArgumentException.
        a.Write(b, c, d)
    End Sub
End Class

Friend Class SingletonHolder32
    Public Shared Function GetFont(a As Object) As Object
        Return a.Font
    End Function
End Class

Friend Class SingletonHolder35
    Public Shared Function Invoke(a As Object) As Object
        Return a.Days
    End Function
End Class

Friend Class SingletonHolder47
    Public Shared Function Invoke(a As Object) As Object
        Return a.Message
    End Function
End Class

Friend Class SingletonHolder51
    Public Shared Function Invoke(a As Object, b As Object) As Object
        Return a.Invoke(b)
    End Function
End Class

Friend Class SingletonHolder56
    Public Shared Sub Invoke(a As Object, b As Object)
        a.Run(b)
    End Sub
End Class

Friend Class SingletonHolder70
    Public Shared Function Invoke(a As Object) As Object
        ' MainForm is read through AppMember with no value argument.
        Return AppMember(a, "MainForm")
    End Function
End Class

Friend Class SingletonHolder73
    Public Shared Function [Call](a As Object, b As Object) As Object
        ' The key is opened read-only, and the call gives Nothing if the key does not exist.
        Return a.OpenSubKey(b)
    End Function
End Class

Friend Class SingletonHolder80
    Public Shared Sub Invoke(a As Object, b As Object, c As Object)
        a.SetValue(b, c)
    End Sub
End Class

Friend Class SingletonHolder87
    Public Shared Sub Invoke(a As Object, b As Object)
        a.SaveMySettingsOnExit = b
    End Sub
End Class

Friend Class SingletonHolder89
    Public Shared Function Invoke(a As Object) As Object
        ' GetDirectoryName returns Nothing for a root path such as "C:\", and an empty string for
        ' a bare file name.
        Return Path.GetDirectoryName(a)
    End Function
End Class

Friend Class SingletonHolder91
    Public Shared Function Invoke(a As Object) As Object
        ' The Method and ContentLength must already be set, because the request headers are fixed
        ' once this stream is opened.
        Return a.GetRequestStream()
    End Function
End Class

Friend Class SingletonHolder92
    Public Shared Sub Invoke(a As Object)
        ' No exception is thrown when the file is already absent, but a missing directory still
        ' throws DirectoryNotFoundException.
        File.Delete(a)
    End Sub
End Class

Friend Class SingletonHolder96
    Public Shared Sub [Call](a As Object)
        a.Clear()
    End Sub
    Public Shared Sub Execute(a As Object)
        a.Clear()
    End Sub
    Public Shared Sub Invoke(a As Object)
        a.Clear()
    End Sub
End Class
End Namespace
