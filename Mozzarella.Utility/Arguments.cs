using System;
using System.Text.RegularExpressions;
using System.Collections;
using System.Collections.Specialized;

namespace Mozzarella.Utility
{
    /// <summary>
    /// Handles command line arguments for the given app.
    /// </summary>
    public class Arguments
    {
        private StringDictionary prefixedParams = new StringDictionary();
        private ArrayList anonParams = new ArrayList();

        public Arguments(string[] args)
        {
            Regex prefixedParam = new Regex
                ( @"^([/-]|--){1}(?<name>\w+)([:=])?(?<value>.+)?$", RegexOptions.Compiled | RegexOptions.IgnoreCase );

            char[] ValueTrimChars = new char[] { '"', '\'' };

            // Break up all the arguments
            foreach ( string arg in args )
            {
                Match m = prefixedParam.Match( arg );

                // If it matches an prefixed param, then add it to the StringDictionary
                if ( m.Success )
                    prefixedParams[ m.Groups["name"].Value ] = m.Groups["value"].Value.Trim( ValueTrimChars );
                // Otherwise add it to the anonymous list.
                else
                    anonParams.Add( arg );
            }
        }

        public string this[string param]
        {
            get
            {
                return prefixedParams[param];
            }
        }

        public string this[int i]
        {
            get
            {
                if ( anonParams.Count <= i )
                    return null;

                return (string) anonParams[i];
            }
        }

        public string[] AnonParams
        {
            get
            {
                return (string[]) anonParams.ToArray(typeof(string));
            }
        }

    }
}
