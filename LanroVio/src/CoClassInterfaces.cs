/*
 * Gives each engine class a creatable interface name. Each interface adds no members and inherits
 * from one IMOPS interface, so code typed as PRINEZOSet sees exactly IMOPSSet's members.
 * PRINEZOModel also takes in _IMOPSModelEvents_Event, so a model variable can subscribe to events
 * without a cast. Array, Set, ResSet, Series and VarSet each have an Enum companion here, while
 * Var and Res do not.
 */
namespace LanroVio
{
    using System.Runtime.InteropServices;

    // The coclass interfaces, as tlbimp writes them: each carries the Guid of its default
    // interface and names its class through CoClass, so `new PRINEZOModel()` creates a
    // PRINEZOModelClass.

    [ComImport, Guid("77B9B4A4-4155-4741-9453-B8721CFEF44F"), CoClass(typeof(PRINEZOModelClass))]
    public interface PRINEZOModel : IMOPSModel, _IMOPSModelEvents_Event
    {
    }

    /// <summary>
    /// A cast to this type asks COM for this Guid, so it must stay the one the native class answers
    /// to.
    /// </summary>
    [ComImport, Guid("5374645B-89A5-4AE5-9247-27031E28118C"), CoClass(typeof(PRINEZOArrayClass))]
    public interface PRINEZOArray : IMOPSArray
    {
    }

    /// <summary>
    /// Inherits IMOPSArrayEnum unchanged. Its CoClass attribute is what lets new PRINEZOArrayEnum()
    /// compile.
    /// </summary>
    [ComImport, Guid("2F7DA439-C0D1-4B95-B823-090C581819D1"), CoClass(typeof(PRINEZOArrayEnumClass))]
    public interface PRINEZOArrayEnum : IMOPSArrayEnum
    {
    }

    [ComImport, Guid("ED6EF218-845E-4D70-9518-633BB838312E"), CoClass(typeof(PRINEZOSetClass))]
    public interface PRINEZOSet : IMOPSSet
    {
    }

    [ComImport, Guid("DD6308C0-8832-4BB2-BE03-CF614482C245"), CoClass(typeof(PRINEZOSetEnumClass))]
    public interface PRINEZOSetEnum : IMOPSSetEnum
    {
    }

    /// <summary>
    /// IMOPSModel.AddVar and AttachVar take a plain object marshalled as IDispatch, so they do not
    /// require this interface type.
    /// </summary>
    [ComImport, Guid("F0887057-41D9-47E3-9045-8F3AD9F57B71"), CoClass(typeof(PRINEZOVarClass))]
    public interface PRINEZOVar : IMOPSVar
    {
    }

    /// <summary>
    /// Likewise, AddRes, AttachRes and set_Res accept any object marshalled as IDispatch rather
    /// than this type.
    /// </summary>
    [ComImport, Guid("04FD15CB-C6D7-445B-A745-8145A71225C0"), CoClass(typeof(PRINEZOResClass))]
    public interface PRINEZORes : IMOPSRes
    {
    }

    [ComImport, Guid("8148FE3C-1208-460E-9B17-18C13DDA5050"), CoClass(typeof(PRINEZOResSetClass))]
    public interface PRINEZOResSet : IMOPSResSet
    {
    }

    [ComImport, Guid("2C742975-DE98-4E1C-BFD3-221B5486133A"), CoClass(typeof(PRINEZOResSetEnumClass))]
    public interface PRINEZOResSetEnum : IMOPSResSetEnum
    {
    }

    [ComImport, Guid("4DE4765C-CB02-4285-A13E-FD8CA6CF2CE6"), CoClass(typeof(PRINEZOSeriesClass))]
    public interface PRINEZOSeries : IMOPSSeries
    {
    }

    [ComImport, Guid("48F107B8-B985-4A5F-A95C-E064D82885FC"), CoClass(typeof(PRINEZOSeriesEnumClass))]
    public interface PRINEZOSeriesEnum : IMOPSSeriesEnum
    {
    }

    [ComImport, Guid("E1BE4D3C-3BD5-4FF6-8447-62F58D120907"), CoClass(typeof(PRINEZOVarSetClass))]
    public interface PRINEZOVarSet : IMOPSVarSet
    {
    }

    [ComImport, Guid("9D684BB4-5617-4648-8F67-A26783910779"), CoClass(typeof(PRINEZOVarSetEnumClass))]
    public interface PRINEZOVarSetEnum : IMOPSVarSetEnum
    {
    }
}
