using System;

namespace BusinessLayer
{
    public class Strings
    {
        /// <summary>
        /// Concatenate Two Strings Together.
        /// </summary>
        /// <param name="First">First Value</param>
        /// <param name="Second">Second Value</param>
        /// <param name="Delimiter">Use a comma or space as a delimiter sign to separate the two strings.  Example:Property:"'" Result:"First, Second".</param>
        /// <returns></returns>
        public string ConcatenateStrings(string First, string Second, string Delimiter)
        {
            // Null and empty are treated alike for both inputs, so the delimiter is only added
            // when both sides have text.
            if (Second != "" && Second != null)
            {
                if (First != "" && First != null)
                {
                    return First + Delimiter + Second;
                }
                else
                {
                    // Only Second has text, so it is returned without the delimiter.
                    return Second.ToString();
                }
            }
            else
            {
                if (First != "" && First != null)
                {
                    return First;
                }
                else
                {
                    // Both inputs null or empty give an empty string, never null.
                    return "";
                }
            }
        }

        /// <summary>
        /// Concatenate Two Strings Together.
        /// </summary>
        /// <param name="First">First Value</param>
        /// <param name="Second">Second Value</param>
        /// <returns></returns>
        public string ConcatenateStrings(string First, string Second)
        {
            // Unlike the three-argument overload, this one compares only against "", so a null
            // First or Second counts as text and a null may be returned.
            if (Second != "")
            {
                if (First != "")
                {
                    // A single space is always the delimiter here; "A" and "B" give "A B".
                    return First + " " + Second;
                }
                else
                {
                    return Second;
                }
            }
            else
            {
                if (First != "")
                {
                    return First;
                }
                else
                {
                    return "";
                }
            }
        }

        /// <summary>
        /// Replicating NZ function.  Completes a check of the data and returns the value or a replacement value if it is null.
        /// </summary>
        /// <param name="value">Object to check it's value.</param>
        /// <param name="retValue">Value to return if the value of Object is null.</param>
        /// <returns></returns>
        public string nz(object value, object retValue)
        {
            // Only null triggers the replacement; DBNull.Value is not null and returns its own
            // ToString() result.
            if (value != null)
            {
                return value.ToString();
            }
            else
            {
                // retValue must not be null when value is null, since ToString is called on it.
                return retValue.ToString();
            }
        }
        /// <summary>
        /// Returns a string containing a specified number of characters from the right side of a string.
        /// </summary>
        /// <param name="value">It should be a String expression from which the rightmost characters are returned. </param>
        /// <param name="length">Numeric expression indicating how many characters to return. If 0, a zero-length string ("") is returned. If greater than or equal to the number of characters in String, the entire string is returned.
        /// </param>
        /// <returns></returns>
        public string rightString(string value, int length)
        {
            // A length at or beyond the string length returns the whole string; value must not be
            // null, and a negative length makes Substring throw.
            if (length >= value.Length)
            {
                return value;
            }
            // For "12345" with length 2, the start index is 5 - 2 = 3, giving "45".
            return value.Substring(value.Length - length, length);
        }

        /// <summary>
        /// Returns a string containing a specified number of characters from the left side of a string.
        /// </summary>
        /// <param name="value">It should be a String expression from which the leftmost characters are returned. </param>
        /// <param name="length">Numeric expression indicating how many characters to return. If 0, a zero-length string ("") is returned. If greater than or equal to the number of characters in String, the entire string is returned.
        /// </param>
        /// <returns></returns>
        public string leftString(string value, int length)
        {
            // Same rule as rightString: a length covering the whole string returns it unchanged,
            // and a negative length throws.
            if (length >= value.Length)
            {
                return value;
            }
            return value.Substring(0, length);
        }
        /// <summary>
        /// Check if the string is a whole number
        /// </summary>
        /// <param name="value">string to check</param>
        /// <returns></returns>
        public bool IsNumeric(string value)
        {
            try
            {
                // int.Parse accepts leading or trailing whitespace and a sign, and rejects
                // decimals or values outside the int range, so "2.5" or "99999999999" count as
                // non-numeric.
                int.Parse(value);
                return true;
            }
            catch
            {
                return false;
            }
        }
    
        /// <summary>
        /// A name made fit for a folder: the characters a path cannot hold (\ / : * ? " &lt; &gt; |),
        /// apostrophes and line breaks are dropped, as are trailing and leading periods.
        /// </summary>
        internal static string PathFriendly(string name)
        {
            System.Text.StringBuilder sb = new System.Text.StringBuilder();
            foreach (char ch in name)
            {
                if ("\\/:*?\"<>|'\r\n".IndexOf(ch) < 0)
                {
                    sb.Append(ch);
                }
            }
            return sb.ToString().TrimEnd('.').TrimStart('.');
        }
    }
}
