/*
 * Adds no members; all behaviour comes from TElNetscapeString.
 */
using System.Security.Cryptography;

using SBX509Ext;

namespace SBX509Ext
{
public class TElNetscapeRevokeURL : TElNetscapeString
{
}

}
