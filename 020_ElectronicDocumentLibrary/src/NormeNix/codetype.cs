/*
 * Declares codetype, a three-member enum whose CODES, LENS and DISTS take the values 0, 1 and 2.
 */
namespace NormeNix
{
    public enum codetype { CODES, LENS, DISTS };
}
