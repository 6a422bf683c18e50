/*
 * Declares an empty internal generic class with two type parameters.
 */
using System;

namespace AccessoDB.Entity
{
    class Convert<T1, T2>
    {
    }
}
