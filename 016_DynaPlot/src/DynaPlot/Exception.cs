using System;

namespace DynaPlot
{
/// <summary>
/// Represents an exception.
/// </summary>
[Serializable]
public class Exception : ApplicationException
{
/// <summary>
/// Return the message that indicates the cause of the ErrorCode passed in.
/// </summary>
/// <param name="ErrorCode">The error code.</param>
/// <returns>An error message string.</returns>
public static string ErrorMessage( ErrorCode ErrorCode )
{
return MessageFor(ErrorCode);
}

/// <summary>
/// The name of the code in words ("IllegalScaleValues" gives "Illegal scale values"); the
/// messages table below does not follow the order of ErrorCode.
/// </summary>
private static string MessageFor( ErrorCode ErrorCode )
{
string name = ErrorCode.ToString();
System.Text.StringBuilder text = new System.Text.StringBuilder();
for (int i = 0; i < name.Length; i++)
{
if (i > 0 && char.IsUpper(name[i]))
text.Append(' ').Append(char.ToLowerInvariant(name[i]));
else
text.Append(name[i]);
}
return text.ToString();
}

/// <summary>
/// Initializes a new instance of the Exception class with the specified ErrorCode.
/// </summary>
/// <param name="ErrorCode">The error code.</param>
public Exception(ErrorCode ErrorCode)
: base( MessageFor(ErrorCode) )
{
this.code = ErrorCode;
}

private static string[] messages = new string[] {
//1
"Error",
"InvalidLabelType",
"InvalidProperty1for2",
"DataFileLoadFailure",
//5
"DataInvalid",
"InvalidPlotPointY",
"InvalidPlotPointX",
"FileOpenFailure",
//9
"FileSaveFailure",
"SignalDataError",
"RenderException",
"FormatException",
//13
Text.TextShifter.ShiftCharacters("", 1082088483),
Text.TextShifter.ShiftCharacters("", 206039368),
Text.TextShifter.ShiftCharacters("", 352841775),
Text.TextShifter.ShiftCharacters("", 797090508),
//17
Text.TextShifter.ShiftCharacters("", 1470601855)
};

/// <summary>
/// Initializes a new instance of the Exception class.
/// </summary>
public Exception()
: base() {}

/// <summary>
/// Initializes a new instance of the Exception class with the specified error message.
/// </summary>
/// <param name="message">The error message (this should be localized).</param>
public Exception(string message)
: base( message ) {}

/// <summary>
/// Initializes a new instance of the Exception class with the specified message.  The error message contains the name of the inner exception.
/// </summary>
/// <param name="message">The error message.</param>
/// <param name="inner">The inner exception.</param>
public Exception(string message, Exception inner)
: base( message, inner ) {}

/// <summary>
/// Initializes a new instance of the Exception class with serialized data.
/// </summary>
/// <param name="info">The SerializationInfo that holds the serialized object data about the exception being thrown.</param>
/// <param name="context">The StreamingContext that contains contextual information about the source or destination.</param>
protected Exception(System.Runtime.Serialization.SerializationInfo info,
System.Runtime.Serialization.StreamingContext context) : base(info, context) {}

private ErrorCode code;

/// <summary>
/// The ErrorCode enumeration value.
/// </summary>
public ErrorCode ErrorCode
{
get
{
return code;
}
}
}
}
