/*
 * Exception that carries only a message and adds no members.
 */
using System;

namespace Gallanex.AI
{
    public class SqlValidationException : Exception
    {
        public SqlValidationException(string message) : base(message)
        {
        }
    }
}
