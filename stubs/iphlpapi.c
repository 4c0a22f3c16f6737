/*
 * Stand-in for Windows' iphlpapi.dll, which Mono can't have: the two calls that
 * ManagedIpHelper makes, GetExtendedTcpTable (TCP_TABLE_OWNER_PID_ALL) and GetExtendedUdpTable
 * (UDP_TABLE_OWNER_PID), for IPv4, with Windows' contract: a buffer too small gives
 * ERROR_INSUFFICIENT_BUFFER and the size needed; the table is a DWORD count then the rows;
 * addresses and ports are in network byte order; TCP states are numbered as MIB_TCP_STATE.
 * The rows come from this machine's /proc/net/tcp and /proc/net/udp, and each socket's owner
 * from the socket inodes under /proc/<pid>/fd. Built to libiphlpapi.so beside the exe, where
 * Mono looks for "iphlpapi.dll".
 */
#include <arpa/inet.h>
#include <dirent.h>
#include <stdint.h>
#include <stdio.h>
#include <stdlib.h>
#include <string.h>
#include <unistd.h>

#define NO_ERROR 0
#define ERROR_NOT_SUPPORTED 50
#define ERROR_INVALID_PARAMETER 87
#define ERROR_INSUFFICIENT_BUFFER 122
#define WINDOWS_AF_INET 2
#define TCP_TABLE_OWNER_PID_ALL 5
#define UDP_TABLE_OWNER_PID 1

/* MIB_TCPROW_OWNER_PID and MIB_UDPROW_OWNER_PID. */
typedef struct { uint32_t state, localAddr, localPort, remoteAddr, remotePort, owningPid; } tcp_row;
typedef struct { uint32_t localAddr, localPort, owningPid; } udp_row;

typedef struct { tcp_row row; unsigned long inode; } socket_entry;

/* Linux's TCP states, 1 (ESTABLISHED) to 12 (NEW_SYN_RECV), as MIB_TCP_STATE numbers them. */
static const uint32_t windows_state[] = { 0, 5, 3, 4, 6, 7, 11, 1, 8, 10, 2, 9, 4 };

/* Reads one /proc/net table; the caller frees *entries. Returns the number of sockets. */
static size_t read_sockets(const char *path, socket_entry **entries)
{
    size_t count = 0, capacity = 64;
    char line[512];
    FILE *file = fopen(path, "r");
    *entries = malloc(capacity * sizeof **entries);
    if (file == NULL)
        return 0;
    fgets(line, sizeof line, file); /* column headings */
    while (fgets(line, sizeof line, file)) {
        unsigned int local, localPort, remote, remotePort, state;
        unsigned long inode;
        if (sscanf(line, " %*d: %x:%x %x:%x %x %*s %*s %*s %*u %*u %lu",
                   &local, &localPort, &remote, &remotePort, &state, &inode) != 6)
            continue;
        if (count == capacity)
            *entries = realloc(*entries, (capacity *= 2) * sizeof **entries);
        /* The kernel prints each address as the 32-bit word it holds in network order. */
        socket_entry entry = { { state < 13 ? windows_state[state] : 0, local, htons(localPort),
                                 remote, htons(remotePort), 0 }, inode };
        (*entries)[count++] = entry;
    }
    fclose(file);
    return count;
}

/* Gives each socket the process whose open files hold its inode. */
static void find_owners(socket_entry *entries, size_t count)
{
    DIR *proc = opendir("/proc");
    struct dirent *process;
    if (proc == NULL)
        return;
    while ((process = readdir(proc)) != NULL) {
        uint32_t pid = (uint32_t)strtoul(process->d_name, NULL, 10);
        char path[300], target[64];
        DIR *fds;
        struct dirent *fd;
        if (pid == 0)
            continue;
        snprintf(path, sizeof path, "/proc/%s/fd", process->d_name);
        if ((fds = opendir(path)) == NULL)
            continue;
        while ((fd = readdir(fds)) != NULL) {
            unsigned long inode;
            ssize_t length;
            snprintf(path, sizeof path, "/proc/%s/fd/%s", process->d_name, fd->d_name);
            if ((length = readlink(path, target, sizeof target - 1)) <= 0)
                continue;
            target[length] = '\0';
            if (sscanf(target, "socket:[%lu]", &inode) != 1)
                continue;
            for (size_t i = 0; i < count; i++)
                if (entries[i].inode == inode)
                    entries[i].row.owningPid = pid;
        }
        closedir(fds);
    }
    closedir(proc);
}

/* Windows' order: local address, local port, remote address, remote port. */
static int compare_sockets(const void *a, const void *b)
{
    const tcp_row *x = &((const socket_entry *)a)->row, *y = &((const socket_entry *)b)->row;
    uint32_t keys_x[] = { ntohl(x->localAddr), ntohs(x->localPort), ntohl(x->remoteAddr), ntohs(x->remotePort) };
    uint32_t keys_y[] = { ntohl(y->localAddr), ntohs(y->localPort), ntohl(y->remoteAddr), ntohs(y->remotePort) };
    for (int i = 0; i < 4; i++)
        if (keys_x[i] != keys_y[i])
            return keys_x[i] < keys_y[i] ? -1 : 1;
    return 0;
}

static uint32_t get_table(const char *path, int tcp, void *table, uint32_t *size, int order)
{
    socket_entry *entries;
    size_t count = read_sockets(path, &entries);
    size_t row_size = tcp ? sizeof(tcp_row) : sizeof(udp_row);
    uint32_t needed = (uint32_t)(sizeof(uint32_t) + count * row_size);
    unsigned char *out = table;

    if (table == NULL || *size < needed) {
        *size = needed;
        free(entries);
        return ERROR_INSUFFICIENT_BUFFER;
    }
    find_owners(entries, count);
    if (order)
        qsort(entries, count, sizeof *entries, compare_sockets);
    memcpy(out, &(uint32_t){ (uint32_t)count }, sizeof(uint32_t));
    out += sizeof(uint32_t);
    for (size_t i = 0; i < count; i++, out += row_size) {
        udp_row udp = { entries[i].row.localAddr, entries[i].row.localPort, entries[i].row.owningPid };
        memcpy(out, tcp ? (void *)&entries[i].row : (void *)&udp, row_size);
    }
    free(entries);
    return NO_ERROR;
}

uint32_t GetExtendedTcpTable(void *pTcpTable, uint32_t *pdwSize, int bOrder, uint32_t ulAf, int TableClass, uint32_t Reserved)
{
    if (pdwSize == NULL)
        return ERROR_INVALID_PARAMETER;
    if (ulAf != WINDOWS_AF_INET || TableClass != TCP_TABLE_OWNER_PID_ALL)
        return ERROR_NOT_SUPPORTED;
    return get_table("/proc/net/tcp", 1, pTcpTable, pdwSize, bOrder);
}

uint32_t GetExtendedUdpTable(void *pUdpTable, uint32_t *pdwSize, int bOrder, uint32_t ulAf, int TableClass, uint32_t Reserved)
{
    if (pdwSize == NULL)
        return ERROR_INVALID_PARAMETER;
    if (ulAf != WINDOWS_AF_INET || TableClass != UDP_TABLE_OWNER_PID)
        return ERROR_NOT_SUPPORTED;
    return get_table("/proc/net/udp", 0, pUdpTable, pdwSize, bOrder);
}
