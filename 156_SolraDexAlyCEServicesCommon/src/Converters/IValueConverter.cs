/*
 * Converts raw values to one fixed target type, after checking that the type is supported.
 */
using System;

namespace SolraDex.AlyCE.Services.Common.Converters
{
    public interface IValueConverter
    {
        bool CanConvert();

        object Convert(object value);
    }
}
