/*
 * Enumerations for gradient direction and placement, dictionary and parameter cast targets, .NET
 * type codes, resource kinds, list options and text replacement flags.
 */
using System;

namespace Ox.Framework.Sys.Utils.Classes
{
    /// <summary>
    /// Each direction is an angle in degrees, stepping by 45 from 0 to 315; gd_None is -1, which
    /// lies outside that range.
    /// </summary>
    public enum PRISATROGradientDirection
    {
        gd_None = -1,
        gd_LeftToRight = 0,
        gd_TopLeftToBottomRight = 45,
        gd_TopToBottom = 90,
        gd_TopRightToBottomLeft = 135,
        gd_RightToLeft = 180,
        gd_BottomRightToTopLeft = 225,
        gd_BottomToTop = 270,
        gd_BottomLeftToTopRight = 315,
    }

    public enum PRISATROGradientPosition
    {
        gp_Standard = 0,
        gp_Libre = 1,
        gp_Equilibre = 2,
    }

    public enum PRISATROTypeCastDictionnaire
    {
        tcd_Key = 0,
        tcd_Value = 1,
    }

    public enum PRISATROTypeCastParamRef
    {
        tcd_Sender = 0,
        tcd_Param = 1,
    }

    /// <summary>
    /// Numbers run from 0 to 19 with no gaps; tdn_SByte takes 19, after the object kinds, not
    /// beside tdn_Byte at 11.
    /// </summary>
    [Serializable]
    public enum PRISATROTypeDotNet
    {
        tdn_I16 = 0,
        tdn_I32 = 1,
        tdn_I64 = 2,
        tdn_Bool = 3,
        tdn_String = 4,
        tdn_DateTime = 5,
        tdn_TimeStamp = 6,
        tdn_U16 = 7,
        tdn_U32 = 8,
        tdn_U64 = 9,
        tdn_GUID = 10,
        tdn_Byte = 11,
        tdn_Char = 12,
        tdn_Decimal = 13,
        tdn_Single = 14,
        tdn_Double = 15,
        tdn_Object = 16,
        tdn_PRISATROObject = 17,
        tdn_PRISATROBaseObject = 18,
        tdn_SByte = 19,
    }

    public enum PRISATROTypeRessource
    {
        tr_BMP = 0,
        tr_ICO = 1,
        tr_Cur = 2,
        tr_String = 3,
        tr_Stream = 4,
        tr_Object = 5,
    }

    public enum StringsOption
    {
        Add = 0,
        Clear = 1,
    }

    /// <summary>
    /// Flags can be combined, so a value of 3 asks for ignore case and whole word together.
    /// </summary>
    [Flags]
    public enum TTypeReplace
    {
        tr_None = 0,
        tr_IgnoreCase = 1,
        tf_MotEntier = 2,
    }
}
