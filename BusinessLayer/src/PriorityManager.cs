/*
 * On construction, builds a fixed list of five priorities with values 1 to 5, running from
 * Immediate to FYI in that order.
 */
using System.Collections.Generic;
using System.Collections;

namespace BusinessLayer
{
    public class PriorityManager : CollectionBase
    {
        public PriorityManager()
        {
            List.Add(new Priority(1,"Immediate"));
            List.Add(new Priority(2,"Urgent"));
            List.Add(new Priority(3,"Important"));
            List.Add(new Priority(4,"Routine"));
            List.Add(new Priority(5,"FYI"));
        }
    }
}
