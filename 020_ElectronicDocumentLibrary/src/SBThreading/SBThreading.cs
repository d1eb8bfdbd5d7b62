/*
 * Delegate for a method that takes no arguments and returns nothing.
 */
using SBThreading;

namespace SBThreading
{
    public delegate void TThreadMethod();
}
