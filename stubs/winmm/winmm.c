/*
 * Stand-in for the Windows MCI device (winmm.dll) on machines without it: it is not a sound
 * device and plays no audio. It exports mciSendStringA and keeps the state of each alias that the
 * game's clsSound opens, plays, stops, pauses, resumes, closes and sets the volume of. A sound
 * plays until it is stopped or closed. Every command other than a status query is written as one
 * line to standard error, with MCI's return value, so that a run shows what would have sounded.
 * Built by src/TankVsUFO.vbproj as libwinmm.so beside the exe, where Mono looks for winmm.dll.
 */
#include <pthread.h>
#include <stdio.h>
#include <string.h>
#include <strings.h>

#define MCIERR_UNRECOGNIZED_COMMAND 261
#define MCIERR_INVALID_DEVICE_NAME 263
#define MCIERR_OUT_OF_MEMORY 264
#define MCIERR_MISSING_PARAMETER 273
#define MCIERR_PARAM_OVERFLOW 274
#define MCIERR_FILE_NOT_FOUND 275
#define MCIERR_DUPLICATE_ALIAS 289

#define MAX_ALIASES 128
#define MAX_WORDS 8

struct device {
    char alias[64];
    const char *mode;
    int left, right;
};

static struct device devices[MAX_ALIASES];
static pthread_mutex_t lock = PTHREAD_MUTEX_INITIALIZER;

/* Splits the command into words; a word in double quotes may hold spaces. */
static int split(char *text, char *words[])
{
    int count = 0;
    while (count < MAX_WORDS) {
        while (*text == ' ')
            text++;
        if (*text == '\0')
            break;
        if (*text == '"') {
            words[count++] = ++text;
            text = strchr(text, '"');
        } else {
            words[count++] = text;
            text = strchr(text, ' ');
        }
        if (text == NULL)
            break;
        *text++ = '\0';
    }
    return count;
}

static struct device *find(const char *alias)
{
    for (int i = 0; i < MAX_ALIASES; i++)
        if (devices[i].mode != NULL && strcasecmp(devices[i].alias, alias) == 0)
            return &devices[i];
    return NULL;
}

static int reply(char *returnString, int returnLength, const char *text)
{
    size_t length = strlen(text) + 1;
    if (returnString == NULL || returnLength < 0 || length > (size_t)returnLength)
        return MCIERR_PARAM_OVERFLOW;
    memcpy(returnString, text, length);
    return 0;
}

static int open_device(char *words[], int count)
{
    if (count != 4 || strcasecmp(words[2], "alias") != 0)
        return MCIERR_MISSING_PARAMETER;
    if (find(words[3]) != NULL)
        return MCIERR_DUPLICATE_ALIAS;
    if (strlen(words[3]) >= sizeof devices[0].alias)
        return MCIERR_INVALID_DEVICE_NAME;

    /* Windows writes the path with backslashes. */
    for (char *c = words[1]; *c != '\0'; c++)
        if (*c == '\\')
            *c = '/';
    FILE *file = fopen(words[1], "rb");
    if (file == NULL)
        return MCIERR_FILE_NOT_FOUND;
    fclose(file);

    for (int i = 0; i < MAX_ALIASES; i++) {
        if (devices[i].mode == NULL) {
            strcpy(devices[i].alias, words[3]);
            devices[i].mode = "stopped";
            devices[i].left = devices[i].right = 1000;
            return 0;
        }
    }
    return MCIERR_OUT_OF_MEMORY;
}

static int run(char *words[], int count, char *returnString, int returnLength)
{
    if (count < 2)
        return MCIERR_MISSING_PARAMETER;
    if (strcasecmp(words[0], "open") == 0)
        return open_device(words, count);

    struct device *device = find(words[1]);
    if (device == NULL)
        return MCIERR_INVALID_DEVICE_NAME;

    if (count == 2 && strcasecmp(words[0], "close") == 0) {
        device->mode = NULL;
    } else if (count == 2 && (strcasecmp(words[0], "play") == 0 || strcasecmp(words[0], "resume") == 0)) {
        device->mode = "playing";
    } else if (count == 2 && strcasecmp(words[0], "stop") == 0) {
        device->mode = "stopped";
    } else if (count == 2 && strcasecmp(words[0], "pause") == 0) {
        device->mode = "paused";
    } else if (count == 3 && strcasecmp(words[0], "status") == 0 && strcasecmp(words[2], "mode") == 0) {
        return reply(returnString, returnLength, device->mode);
    } else if (count >= 4 && strcasecmp(words[3], "volume") == 0) {
        int *volume;
        if (strcasecmp(words[2], "left") == 0)
            volume = &device->left;
        else if (strcasecmp(words[2], "right") == 0)
            volume = &device->right;
        else
            return MCIERR_UNRECOGNIZED_COMMAND;

        if (count == 4 && strcasecmp(words[0], "status") == 0) {
            char text[16];
            snprintf(text, sizeof text, "%d", *volume);
            return reply(returnString, returnLength, text);
        }
        if (count == 6 && strcasecmp(words[0], "setaudio") == 0 && strcasecmp(words[4], "to") == 0
            && sscanf(words[5], "%d", volume) == 1)
            return 0;
        return MCIERR_UNRECOGNIZED_COMMAND;
    } else {
        return MCIERR_UNRECOGNIZED_COMMAND;
    }
    return 0;
}

int mciSendStringA(const char *command, char *returnString, int returnLength, int callback)
{
    char text[1024];
    char *words[MAX_WORDS];
    (void)callback;

    if (command == NULL || strlen(command) >= sizeof text)
        return MCIERR_UNRECOGNIZED_COMMAND;
    strcpy(text, command);

    pthread_mutex_lock(&lock);
    int count = split(text, words);
    int result = run(words, count, returnString, returnLength);
    if (count == 0 || strcasecmp(words[0], "status") != 0)
        fprintf(stderr, "mci: %s -> %d\n", command, result);
    pthread_mutex_unlock(&lock);
    return result;
}
