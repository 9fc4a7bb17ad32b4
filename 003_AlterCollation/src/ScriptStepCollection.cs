using System;
using System.Data.SqlClient;
using System.Collections;
using System.Collections.Generic;

namespace AlterCollation
{
    public class ScriptStepCollection : CollectionBase
    {
        /* Indexer */
        public ScriptStep this[int index]
        {
            get
            {
                return (ScriptStep)this.InnerList[index];
            }
            set
            {
                // Setting through List runs OnValidate. Add and Insert write to InnerList
                // directly, which is why they check for null themselves.
                this.List[index] = value;
            }
        }

        /* Add a new ScriptStep object to the collection */
        /* Return the index of the new record in the list */
        public int Add(ScriptStep item)
        {
            if (item == null)
            {
                throw new ArgumentNullException("value");
            }

            return this.InnerList.Add(item);
        }

        /* Insert a new ScriptStep object into the collection */
        /* at the given index */
        public void Insert(int index, ScriptStep item)
        {
            if (item == null)
            {
                throw new ArgumentNullException("value");
            }

            this.InnerList.Insert(index, item);
        }

        /* Look up the index of a ScriptStep object */
        /* Return the index of the desired record */
        /* Or -1 if the record does not exist		*/
        public int IndexOf(ScriptStep item)
        {
            return this.InnerList.IndexOf(item);
        }

        /* Determine if the list contains a given record */
        public bool Contains(ScriptStep item)
        {
            return this.InnerList.Contains(item);
        }

        public void Remove(ScriptStep item)
        {
            this.InnerList.Remove(item);
        }

        /* Copy the contents of the list to */
        /* an array */
        public void CopyTo(ScriptStep[] array, int arrayIndex)
        {
            this.InnerList.CopyTo(array, arrayIndex);
        }

        /* Perform any additional checks on value before adding to list */
        protected override void OnValidate(Object value)
        {
            base.OnValidate(value);
            if (!(value is ScriptStep))
            {
                throw new ArgumentException("Can only add ScriptStep to ScriptStepCollection", "value");
            }
        }

        /* Execute steps */
        public int Execute(SqlConnection connection, IScriptExecuteCallback callback) 
        {
            if (connection == null)
            {
                throw new ArgumentNullException("connection");
            }

            if (callback == null)
            {
                throw new ArgumentNullException("callback");
            }

            int stepNo = 0;
            callback.ExecutionStarting(this);

            while (stepNo < this.Count)
            {
                ScriptStep scriptStep = this[stepNo];

                // Steps without command text are skipped with no progress report, yet they still
                // count in the step number and in the total passed to Progress.
                if (scriptStep.CommandText != null 
                    && scriptStep.CommandText != "")
                {
                    // Step numbers are 1-based, so the last step reports Count of Count.
                    if (!callback.Progress(scriptStep, stepNo + 1, Count))
                    {
                        // Cancelling skips the remaining steps but still returns 0, so the result
                        // does not tell a cancel from a full run.
                        break;
                    }
                    
                    // Execute!
                    scriptStep.Execute(connection, callback);

                    // In case of SINGLE USER Mode Set Failed, return -1
                    if (scriptStep.isSETSINGLEUSER && scriptStep.RunState== ScriptRunState.Failed)
                        return -1;
                }   
                stepNo = stepNo + 1;
            }

            // Reached after all steps or a cancel. A failed step other than the single-user switch
            // does not stop the run.
            return 0;
        }
    }
}
