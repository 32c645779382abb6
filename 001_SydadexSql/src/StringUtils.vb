''' <summary>
''' Class that implements utilities for the handle of the strings.
''' </summary>
Public Class StringUtils
    ''' <summary>
    ''' It formats a strings that including variables in the text. The variables are indexed from 0 on, and inserted in 
    ''' order in the string.
    ''' </summary>
    ''' <param name="cadenaFormato">Formated string. Its common letters and params mapped with the arguments of the 
    ''' function by a number starting with 0. For instances, {0}. </param>
    ''' <param name="arg0">String that goes into the variable of the way {0}.</param>
    ''' <returns>A concatenate string that includes the fixed values and the times variables replaces by the values. </returns>
    Public Shared Function Format(cadenaFormato As String, arg0 As String) As String
        ' Invariant culture keeps the output independent of the machine's regional settings. A
        ' placeholder index beyond the supplied arguments throws FormatException, and literal
        ' braces must be doubled, for example "{{0}}" gives "{0}".
        Return String.Format(Globalization.CultureInfo.InvariantCulture, cadenaFormato, arg0)
    End Function
    ''' <summary>
    ''' It formats a strings that including variables in the text. The variables are indexed from 0 on, and inserted in 
    ''' order in the string.
    ''' </summary>
    ''' <param name="cadenaFormato">Formated string. Its common letters and params mapped with the arguments of the 
    ''' function by a number starting with 0. For instances, {0}, {1}, etc. </param>
    ''' <param name="arg0">String that goes into the variable of the way {0}.</param>
    ''' <param name="arg1">String that goes into the variable of the way {1}.</param>
    ''' <returns>A concatenate string that includes the fixed values and the times variables replaces by the values. </returns>
    Public Shared Function Format(cadenaFormato As String, arg0 As String, arg1 As String) As String
        ' Same rules as the one-argument form. For example, Format("{1}-{0}", "a", "b") gives
        ' "b-a". A Nothing argument is written as an empty string.
        Return String.Format(Globalization.CultureInfo.InvariantCulture, cadenaFormato, arg0, arg1)
    End Function

    ''' <summary>
    ''' It formats a strings that including variables in the text. The variables are indexed from 0 on, and inserted in 
    ''' order in the string.
    ''' </summary>
    ''' <param name="cadenaFormato">Formated string. Its common letters and params mapped with the arguments of the 
    ''' function by a number starting with 0. For instances, {0}, {1}, {2}, etc. </param>
    ''' <param name="arg0">String that goes into the variable of the way {0}.</param>
    ''' <param name="arg1">String that goes into the variable of the way {1}.</param>
    ''' <param name="arg2">String that goes into the variable of the way {2}.</param>
    ''' <returns>A concatenate string that includes the fixed values and the times variables replaces by the values. </returns>
    Public Shared Function Format(cadenaFormato As String, arg0 As String, arg1 As String, arg2 As String) As String
        ' Same rules as the one-argument form, with placeholders {0} to {2}. A format string of
        ' Nothing throws ArgumentNullException.
        Return String.Format(Globalization.CultureInfo.InvariantCulture, cadenaFormato, arg0, arg1, arg2)
    End Function


    ''' <summary>
    ''' It formats a strings that including variables in the text. The variables are indexed from 0 on, and inserted in 
    ''' order in the string.
    ''' </summary>
    ''' <param name="cadenaFormato">Formated string. Its common letters and params mapped with the arguments of the 
    ''' function by a number starting with 0. For instances, {0}, {1}, {2}, {3}, etc. </param>
    ''' <param name="arg0">String that goes into the variable of the way {0}.</param>
    ''' <param name="arg1">String that goes into the variable of the way {1}.</param>
    ''' <param name="arg2">String that goes into the variable of the way {2}.</param>
    ''' <param name="arg3">String that goes into the variable of the way {3}.</param>
    ''' <returns>A concatenate string that includes the fixed values and the times variables replaces by the values. </returns>
    Public Shared Function Format(cadenaFormato As String, arg0 As String, arg1 As String, arg2 As String, arg3 As String) As String
        ' String.Format has no overload taking four separate arguments, so the four arguments are
        ' passed as one array to the params overload.
        Return String.Format(Globalization.CultureInfo.InvariantCulture, cadenaFormato, {arg0, arg1, arg2, arg3})
    End Function


End Class
