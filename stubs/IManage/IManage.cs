// Stands in for iManage WorkSite (the IManage type library), a host that can't be had here.
// Holds the types LanbeTor's declarations name; members come as the callers need them.
namespace IManage
{
    public enum AttributeID
    {
    }

    public enum imProfileAttributeID
    {
        imProfileCustom1,
        imProfileCustom2,
        imProfileCustom3
    }

    public enum imFullTextSearchLocation
    {
    }

    public interface NRTDocument
    {
    }

    public interface INRTDatabase
    {
    }
}
