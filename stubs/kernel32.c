/* Stand-in for kernel32's SetThreadExecutionState, for running LanlaTix under Mono on Linux,
   where there is no kernel32 and no display power to hold. Loaded with LD_PRELOAD, it keeps
   each thread's execution state, returns the previous one, and writes a line on stderr when
   the display request changes. It controls no device. */
#include <stdio.h>

#define ES_CONTINUOUS 0x80000000u
#define ES_DISPLAY_REQUIRED 0x00000002u

static __thread unsigned int thread_state = ES_CONTINUOUS;

unsigned int SetThreadExecutionState(unsigned int flags)
{
    unsigned int previous = thread_state;
    /* Without ES_CONTINUOUS the request is a one-time reset that leaves the kept state alone. */
    if (flags & ES_CONTINUOUS) {
        thread_state = flags;
        if ((previous ^ flags) & ES_DISPLAY_REQUIRED)
            fprintf(stderr, "SetThreadExecutionState: %s\n",
                    (flags & ES_DISPLAY_REQUIRED) ? "display kept on" : "normal power saving");
    }
    return previous;
}
