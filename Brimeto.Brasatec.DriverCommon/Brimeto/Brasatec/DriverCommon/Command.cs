using System;
using System.Collections.Generic;

namespace Brimeto.Brasatec.DriverCommon
{
    /// <summary>
    /// Data structure used to store commands that are queued in the command queue.
    /// </summary>
    public class Command
    {
        #region Constructors

        /// <summary>
        /// Command constructor.
        /// </summary>
        /// <param name="action">Action of the command.</param>
        public Command(Action action)
        {
            Action = action;
            RollbackAction = null;
        }

        /// <summary>
        /// Command constructor.
        /// </summary>
        /// <param name="action">Action of the command.</param>
        /// <param name="rollBackAction">Rollback action associated with the commmand.</param>
        public Command(Action action, Action rollBackAction)
        {
            Action = action;
            RollbackAction = rollBackAction;
        }

        #endregion

        #region Properties

        /// <summary>
        /// Gets or sets the command being taken out of the queue.
        /// </summary>
        public Action Action { get; private set; }

        /// <summary>
        /// Gets or sets the rollback of the command being pushed into the stack.
        /// </summary>
        public Action RollbackAction { get; private set; }

        #endregion
    }

    /// <summary>
    /// Data structure that processes the queueing and storing of rollback commands.
    /// 
    /// Rollback commands stored can be executed with the command, Rollback
    /// </summary>
    public class CommandQueue
    {
        #region Fields

        /// <summary>
        /// Rollback condition, if rollback condition returns false we rollback.
        /// </summary>
        private readonly Func<bool> _rollbackCondition;

        #endregion

        #region Properties

        /// <summary>
        /// Gets or sets a stack of rollback commands.
        /// </summary>
        private Stack<Action> _rollbackStack;

        /// <summary>
        /// Gets or sets a queue of commands and rollback commands.
        /// </summary>
        private Queue<Command> _commandQueue;

        #endregion

        #region Constructors

        /// <summary>
        /// Constructor for the command queue.
        /// </summary>
        /// <param name="rollbackCondition">Rollback condition that causes a forced rollback when false.</param>
        public CommandQueue(Func<bool> rollbackCondition)
        {
            _rollbackCondition = rollbackCondition;
        }

        #endregion

        #region Methods

        /// <summary>
        /// Adds commands to the command queue.
        /// </summary>
        /// <param name="command">Command and associated rollback pair.</param>
        public void Enqueue(Command command)
        {
            // The queue is created lazily on the first enqueue.
            CommandQueueProperty.Enqueue(command);
        }

        /// <summary>
        /// Gets or initializes a stack to prevent null exceptions.
        /// </summary>
        private Queue<Command> CommandQueueProperty
        {
            get { return _commandQueue ?? (_commandQueue = new Queue<Command>()); }
        }

        /// <summary>
        /// Gets or initializes a stack to prevent null exceptions.
        /// </summary>
        private Stack<Action> RollbackStackProperty
        {
            get { return _rollbackStack ?? (_rollbackStack = new Stack<Action>()); }
        }

        /// <summary>
        /// Runs all commands in the command queue.
        /// </summary>
        public bool Run()
        {
            // Commands run in FIFO order; a command enqueued while Run is executing is also run in
            // this loop.
            while (CommandQueueProperty.Count != 0)
            {
                var command = CommandQueueProperty.Dequeue();

                // A command without an action is not executed.
                var toExecute = command.Action;
                
                // A command without an action still contributes its rollback action, if it has
                // one.
                if (toExecute != null)
                {
                    // An exception here leaves Run without any rollback; already pushed rollbacks
                    // stay on the stack and later commands stay queued.
                    toExecute();
                }

                #region Handle Rollbacks

                // If no rollback is provided throw the pair out.
                if (command.RollbackAction != null)
                    RollbackStackProperty.Push(command.RollbackAction);

                // If the rollback condition has been met and returns erroneous due to it failing we rollback.
                if (_rollbackCondition != null && _rollbackCondition() == false)
                {
                    // The condition is checked after each command, and the rollback includes the
                    // command that just ran.
                    Rollback();
                    return false;
                }

                #endregion
            }
            return true;
        }

        /// <summary>
        /// Executes and rolls back all of the commands in the rollback stack.
        /// </summary>
        public void Rollback()
        {
            // Rollbacks run in LIFO order, undoing the most recent command first; a rollback that
            // throws leaves the remaining ones on the stack.
            while (RollbackStackProperty.Count != 0)
            {
                var rollback = RollbackStackProperty.Pop();

                rollback();
            }
            // Commands not yet run are dropped after a rollback, so a later Run starts with an
            // empty queue.
            CommandQueueProperty.Clear();
        }

        #endregion
    }
}
