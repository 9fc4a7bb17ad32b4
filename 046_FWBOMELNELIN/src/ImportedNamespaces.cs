// The e-shop SDK namespace that Types.cs imports: the SDK is part 066_Ox (its Ox.* namespaces,
// which CLSFW_MELNELIN uses); nothing is declared under this name.
namespace OWSSDK
{
}
